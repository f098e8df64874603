' Fills a caller's caption, upper bound and string array for one of nine numbered tables, 27
' through 35, with each string being whatever StringTable5.GetResourceId returns for a numeric
' key. LoadTable is the only routine and hands every result back through ByRef parameters, so the
' caller owns those variables and sees them overwritten. Each case sets the caption, then the
' upper bound, then re-dimensions the array to that bound before filling slots. That order matters
' because the slot writes need the new array. Table ids outside 27 to 35 fall through the Select
' without touching any output.
Namespace Charting
''' <summary>
''' The module holds no fields, so a call depends only on tableId and the values StringTable5
''' returns, and repeating a call with the same id rebuilds the same layout from scratch.
''' </summary>
Module StringTables2


    ''' <summary>
    ''' tableId is read but never written, even though it is passed ByRef. For ids 27 to 35,
    ''' caption, upperBound and entries are pure outputs. For any other id the caller's existing
    ''' values stay as they were. A caller can detect an unknown id by presetting upperBound, for
    ''' example to -1, and checking it after the call.
    ''' </summary>
    Public Sub LoadTable(ByRef tableId As Integer, ByRef caption As String, ByRef upperBound As Integer, ByRef entries As String())

        ' Within a case each index is assigned at most once, so the non-numeric order of the slot
        ' assignments has no effect on the final array. In every case the highest index written
        ' equals upperBound, so the last slot is always filled.
        Select Case tableId

            ' Bound 20 gives 21 slots, 0 to 20. Slots 0, 14, 15 and 19 are never assigned and stay
            ' Nothing, so a loop from 1 to upperBound must allow for empty entries.
            Case 27
                ' Caption key 953428 is also used by tables 29, 30, 31, 33 and 35, so those six
                ' tables share one caption string while 28, 32 and 34 each get their own.
                caption = StringTable5.GetResourceId(953428)
                ' upperBound must be set before the ReDim that reads it. Visual Basic array bounds
                ' are inclusive, so a bound of 20 yields 21 elements.
                upperBound = 20
                ' ReDim without Preserve hands the caller a fresh array through the ByRef
                ' parameter and discards whatever it held before. Every element starts as Nothing
                ' until one of the assignments below fills it.
                ReDim entries(upperBound)
                entries(1) = StringTable5.GetResourceId(953443)
                entries(2) = StringTable5.GetResourceId(953554)
                entries(3) = StringTable5.GetResourceId(953643)
                entries(7) = StringTable5.GetResourceId(953734)
                entries(8) = StringTable5.GetResourceId(953827)
                entries(9) = StringTable5.GetResourceId(953920)
                entries(10) = StringTable5.GetResourceId(954013)
                entries(11) = StringTable5.GetResourceId(954098)
                entries(12) = StringTable5.GetResourceId(954183)
                entries(13) = StringTable5.GetResourceId(954268)
                entries(20) = StringTable5.GetResourceId(954353)
                entries(5) = StringTable5.GetResourceId(954474)
                entries(6) = StringTable5.GetResourceId(954567)
                entries(4) = StringTable5.GetResourceId(954674)
                ' Key 954769 is also looked up for slot 12 of table 31, so the same string lands
                ' in different slot numbers in the two tables.
                entries(16) = StringTable5.GetResourceId(954769)
                entries(18) = StringTable5.GetResourceId(954872)
                entries(17) = StringTable5.GetResourceId(954967)

            ' Bound 32 gives 33 slots. Every slot from 1 to 32 is filled except 29, which stays
            ' Nothing along with slot 0.
            Case 28
                caption = StringTable5.GetResourceId(955090)
                upperBound = 32
                ReDim entries(upperBound)
                entries(1) = StringTable5.GetResourceId(955123)
                entries(2) = StringTable5.GetResourceId(955198)
                entries(3) = StringTable5.GetResourceId(955285)
                entries(7) = StringTable5.GetResourceId(955374)
                entries(8) = StringTable5.GetResourceId(955465)
                entries(9) = StringTable5.GetResourceId(955556)
                entries(10) = StringTable5.GetResourceId(955647)
                entries(11) = StringTable5.GetResourceId(955738)
                entries(12) = StringTable5.GetResourceId(955823)
                entries(13) = StringTable5.GetResourceId(955908)
                entries(14) = StringTable5.GetResourceId(955993)
                entries(15) = StringTable5.GetResourceId(956080)
                entries(16) = StringTable5.GetResourceId(956169)
                entries(17) = StringTable5.GetResourceId(956260)
                entries(18) = StringTable5.GetResourceId(956351)
                entries(19) = StringTable5.GetResourceId(956442)
                entries(20) = StringTable5.GetResourceId(956533)
                entries(21) = StringTable5.GetResourceId(956624)
                entries(22) = StringTable5.GetResourceId(956715)
                entries(32) = StringTable5.GetResourceId(956806)
                entries(5) = StringTable5.GetResourceId(956936)
                entries(6) = StringTable5.GetResourceId(957029)
                entries(4) = StringTable5.GetResourceId(957136)
                entries(26) = StringTable5.GetResourceId(957231)
                entries(28) = StringTable5.GetResourceId(957334)
                entries(27) = StringTable5.GetResourceId(957429)
                entries(24) = StringTable5.GetResourceId(957552)
                entries(25) = StringTable5.GetResourceId(957641)
                entries(23) = StringTable5.GetResourceId(957722)
                entries(30) = StringTable5.GetResourceId(957805)
                entries(31) = StringTable5.GetResourceId(957898)

            ' This is the smallest table. Bound 7 gives slots 0 to 7, and every slot from 1 to 7
            ' is filled, so only slot 0 stays Nothing. For example, a caller looping 1 To
            ' upperBound reads exactly seven strings with no gaps.
            Case 29
                caption = StringTable5.GetResourceId(953428)
                upperBound = 7
                ReDim entries(upperBound)
                entries(3) = StringTable5.GetResourceId(957993)
                entries(4) = StringTable5.GetResourceId(958084)
                entries(7) = StringTable5.GetResourceId(958199)
                entries(1) = StringTable5.GetResourceId(958322)
                entries(2) = StringTable5.GetResourceId(958433)
                entries(5) = StringTable5.GetResourceId(958526)
                entries(6) = StringTable5.GetResourceId(958627)

            ' Bound 12, and slots 1 to 12 are all filled, leaving only slot 0 empty.
            Case 30
                caption = StringTable5.GetResourceId(953428)
                upperBound = 12
                ReDim entries(upperBound)
                entries(3) = StringTable5.GetResourceId(958748)
                entries(4) = StringTable5.GetResourceId(958851)
                entries(5) = StringTable5.GetResourceId(958960)
                entries(6) = StringTable5.GetResourceId(959081)
                entries(7) = StringTable5.GetResourceId(959188)
                entries(8) = StringTable5.GetResourceId(959313)
                entries(12) = StringTable5.GetResourceId(959440)
                entries(1) = StringTable5.GetResourceId(959563)
                entries(2) = StringTable5.GetResourceId(959672)
                ' Key 959765 reappears as slot 9 of table 33, so slot 9 holds the same string in
                ' both tables.
                entries(9) = StringTable5.GetResourceId(959765)
                entries(11) = StringTable5.GetResourceId(959866)
                entries(10) = StringTable5.GetResourceId(959969)

            ' Bound 15, and slots 1 to 15 are all filled, so slot 0 alone stays Nothing.
            Case 31
                caption = StringTable5.GetResourceId(953428)
                upperBound = 15
                ReDim entries(upperBound)
                entries(1) = StringTable5.GetResourceId(960092)
                entries(2) = StringTable5.GetResourceId(960187)
                entries(6) = StringTable5.GetResourceId(960276)
                entries(7) = StringTable5.GetResourceId(960369)
                entries(8) = StringTable5.GetResourceId(960462)
                entries(9) = StringTable5.GetResourceId(960555)
                entries(10) = StringTable5.GetResourceId(960640)
                entries(11) = StringTable5.GetResourceId(960725)
                entries(15) = StringTable5.GetResourceId(960812)
                entries(4) = StringTable5.GetResourceId(960933)
                entries(5) = StringTable5.GetResourceId(961026)
                entries(3) = StringTable5.GetResourceId(961133)
                entries(12) = StringTable5.GetResourceId(954769)
                entries(14) = StringTable5.GetResourceId(961228)
                entries(13) = StringTable5.GetResourceId(961323)

            ' Bound 41 gives 42 slots. Slots 36 and 38 are never written and stay Nothing along
            ' with slot 0, so 39 of the 41 numbered slots carry strings.
            Case 32
                caption = StringTable5.GetResourceId(961446)
                upperBound = 41
                ReDim entries(upperBound)
                entries(1) = StringTable5.GetResourceId(961479)
                entries(2) = StringTable5.GetResourceId(961554)
                entries(5) = StringTable5.GetResourceId(961641)
                entries(6) = StringTable5.GetResourceId(961732)
                entries(7) = StringTable5.GetResourceId(961823)
                entries(8) = StringTable5.GetResourceId(961914)
                entries(9) = StringTable5.GetResourceId(962005)
                entries(10) = StringTable5.GetResourceId(962098)
                entries(11) = StringTable5.GetResourceId(962189)
                entries(12) = StringTable5.GetResourceId(962274)
                entries(13) = StringTable5.GetResourceId(962359)
                entries(14) = StringTable5.GetResourceId(962444)
                entries(15) = StringTable5.GetResourceId(962531)
                entries(16) = StringTable5.GetResourceId(962618)
                entries(17) = StringTable5.GetResourceId(962705)
                entries(18) = StringTable5.GetResourceId(962792)
                entries(19) = StringTable5.GetResourceId(962879)
                entries(20) = StringTable5.GetResourceId(962966)
                entries(21) = StringTable5.GetResourceId(963053)
                entries(22) = StringTable5.GetResourceId(963142)
                entries(23) = StringTable5.GetResourceId(963231)
                entries(24) = StringTable5.GetResourceId(963320)
                entries(25) = StringTable5.GetResourceId(963409)
                entries(26) = StringTable5.GetResourceId(963498)
                entries(27) = StringTable5.GetResourceId(963587)
                entries(28) = StringTable5.GetResourceId(963676)
                entries(29) = StringTable5.GetResourceId(963765)
                entries(30) = StringTable5.GetResourceId(963854)
                entries(31) = StringTable5.GetResourceId(963943)
                entries(32) = StringTable5.GetResourceId(964032)
                entries(33) = StringTable5.GetResourceId(964121)
                entries(34) = StringTable5.GetResourceId(964210)
                entries(35) = StringTable5.GetResourceId(964299)
                entries(39) = StringTable5.GetResourceId(964388)
                entries(40) = StringTable5.GetResourceId(964491)
                entries(41) = StringTable5.GetResourceId(964584)
                entries(4) = StringTable5.GetResourceId(964699)
                entries(3) = StringTable5.GetResourceId(964804)
                entries(37) = StringTable5.GetResourceId(964897)

            ' Bound 11, and slots 1 to 11 are all filled, so this table has no gaps apart from
            ' slot 0.
            Case 33
                caption = StringTable5.GetResourceId(953428)
                upperBound = 11
                ReDim entries(upperBound)
                entries(1) = StringTable5.GetResourceId(965018)
                entries(4) = StringTable5.GetResourceId(965115)
                entries(5) = StringTable5.GetResourceId(965220)
                entries(6) = StringTable5.GetResourceId(965325)
                entries(7) = StringTable5.GetResourceId(965430)
                entries(11) = StringTable5.GetResourceId(965535)
                entries(3) = StringTable5.GetResourceId(965650)
                entries(2) = StringTable5.GetResourceId(965755)
                entries(9) = StringTable5.GetResourceId(959765)
                entries(10) = StringTable5.GetResourceId(965848)
                entries(8) = StringTable5.GetResourceId(965953)

            ' Bound 44 gives 45 slots, but only 34 are written. Slots 9, 12, 28, 29, 30 and 36 to
            ' 40 stay Nothing, together with slot 0. This is the sparsest table, so code walking
            ' it must skip empty entries rather than treat the first Nothing as the end of the
            ' list.
            Case 34
                caption = StringTable5.GetResourceId(966074)
                upperBound = 44
                ReDim entries(upperBound)
                entries(1) = StringTable5.GetResourceId(966125)
                entries(2) = StringTable5.GetResourceId(966220)
                entries(25) = StringTable5.GetResourceId(966354)
                entries(4) = StringTable5.GetResourceId(966461)
                entries(5) = StringTable5.GetResourceId(966564)
                entries(6) = StringTable5.GetResourceId(966669)
                entries(8) = StringTable5.GetResourceId(966837)
                entries(11) = StringTable5.GetResourceId(966938)
                entries(3) = StringTable5.GetResourceId(967070)
                entries(14) = StringTable5.GetResourceId(967173)
                entries(13) = StringTable5.GetResourceId(967280)
                entries(10) = StringTable5.GetResourceId(967383)
                entries(33) = StringTable5.GetResourceId(967482)
                entries(43) = StringTable5.GetResourceId(967573)
                entries(42) = StringTable5.GetResourceId(967676)
                entries(41) = StringTable5.GetResourceId(967882)
                entries(7) = StringTable5.GetResourceId(968003)
                entries(27) = StringTable5.GetResourceId(968106)
                entries(44) = StringTable5.GetResourceId(968213)
                entries(23) = StringTable5.GetResourceId(968304)
                entries(24) = StringTable5.GetResourceId(968442)
                entries(31) = StringTable5.GetResourceId(968537)
                entries(32) = StringTable5.GetResourceId(968658)
                entries(16) = StringTable5.GetResourceId(968757)
                entries(17) = StringTable5.GetResourceId(968836)
                entries(18) = StringTable5.GetResourceId(968929)
                entries(22) = StringTable5.GetResourceId(969028)
                entries(26) = StringTable5.GetResourceId(969137)
                entries(19) = StringTable5.GetResourceId(969212)
                entries(20) = StringTable5.GetResourceId(969313)
                entries(21) = StringTable5.GetResourceId(969426)
                entries(15) = StringTable5.GetResourceId(969513)
                entries(34) = StringTable5.GetResourceId(969614)
                entries(35) = StringTable5.GetResourceId(969707)

            ' Bound 19, with slots 15 and 16 left Nothing besides slot 0, so 17 of the 19 numbered
            ' slots are filled.
            Case 35
                caption = StringTable5.GetResourceId(953428)
                upperBound = 19
                ReDim entries(upperBound)
                entries(3) = StringTable5.GetResourceId(969804)
                entries(4) = StringTable5.GetResourceId(969917)
                entries(5) = StringTable5.GetResourceId(970034)
                entries(6) = StringTable5.GetResourceId(970157)
                entries(7) = StringTable5.GetResourceId(970266)
                entries(8) = StringTable5.GetResourceId(970375)
                entries(9) = StringTable5.GetResourceId(970484)
                entries(10) = StringTable5.GetResourceId(970593)
                entries(11) = StringTable5.GetResourceId(970702)
                entries(12) = StringTable5.GetResourceId(970813)
                entries(13) = StringTable5.GetResourceId(970926)
                entries(14) = StringTable5.GetResourceId(971039)
                entries(19) = StringTable5.GetResourceId(971152)
                entries(1) = StringTable5.GetResourceId(971277)
                entries(2) = StringTable5.GetResourceId(971388)
                entries(18) = StringTable5.GetResourceId(971483)
                entries(17) = StringTable5.GetResourceId(971586)

        End Select

    End Sub

End Module
End Namespace
