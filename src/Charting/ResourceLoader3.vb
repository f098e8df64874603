' Fills a caller-supplied heading, an upper index and a sparse string array with values from
' StringTable5.GetResourceId, picked by a table number. Only the numbers 292 and 293 have a
' branch. Each branch sets the heading, fixes the upper bound, reallocates the array to that bound
' and then writes the numbered slots one by one. No state is kept between calls, so the procedure
' can be called again for either number and gives the same layout each time.
Namespace Charting
    Module ResourceLoader3
        ''' <summary>
        ''' Results come back only through the ByRef parameters heading, lastIndex and texts.
        ''' tableNumber is ByRef too, but it is only read. If tableNumber is anything other than 292
        ''' or 293, no case matches and the three outputs keep whatever values the caller passed in,
        ''' including an array that was never reallocated.
        ''' </summary>
        Public Sub LoadStringTable(ByRef tableNumber As Integer, ByRef heading As String, ByRef lastIndex As Integer, _
            ByRef texts() As String)
            ' The two branches share one pattern: the heading first, then lastIndex, then ReDim,
            ' then the slot writes. ReDim must come after lastIndex is set, because the array size
            ' is taken from it.
            Select Case tableNumber
                Case Is = 292
                    ' Both tables get their heading from the same GetResourceId argument, 485387,
                    ' so callers get the same heading for either number.
                    heading = StringTable5.GetResourceId(485387)
                    ' The upper bound, not the element count. ReDim texts(303) gives indices 0
                    ' through 303, which is 304 elements.
                    lastIndex = 303
                    ' ReDim without Preserve throws away any earlier contents of texts. Every slot
                    ' starts as Nothing, and only the slots assigned below get a value. Index 0
                    ' and index 2 are never assigned in this branch.
                    ReDim texts(lastIndex)
                    ' Every index written in this branch appears only once, so the order of these
                    ' lines does not change the result. Every index must stay at or below
                    ' lastIndex, or the write throws IndexOutOfRangeException.
                    texts(1) = StringTable5.GetResourceId(610735)
                    texts(9) = StringTable5.GetResourceId(610854)
                    texts(179) = StringTable5.GetResourceId(611048)
                    texts(8) = StringTable5.GetResourceId(611198)
                    texts(6) = StringTable5.GetResourceId(611309)
                    texts(3) = StringTable5.GetResourceId(611447)
                    texts(4) = StringTable5.GetResourceId(611595)
                    texts(162) = StringTable5.GetResourceId(611765)
                    texts(166) = StringTable5.GetResourceId(611878)
                    texts(167) = StringTable5.GetResourceId(612005)
                    texts(7) = StringTable5.GetResourceId(612159)
                    texts(5) = StringTable5.GetResourceId(612280)
                    texts(164) = StringTable5.GetResourceId(421752)
                    texts(173) = StringTable5.GetResourceId(564399)
                    texts(174) = StringTable5.GetResourceId(612373)
                    texts(175) = StringTable5.GetResourceId(612464)
                    texts(165) = StringTable5.GetResourceId(612555)
                    texts(172) = StringTable5.GetResourceId(612654)
                    texts(177) = StringTable5.GetResourceId(612739)
                    ' Some arguments are used in both branches at the same index: 442331 at 45,
                    ' 612964 at 291, 491774 at 11, 444190 and 444283 at 296 and 297, and 444752,
                    ' 444853 and 445180 at 15, 27 and 26.
                    texts(45) = StringTable5.GetResourceId(442331)
                    texts(181) = StringTable5.GetResourceId(612816)
                    ' 481327 is reused by table 293, but at index 181 instead of 178, so the same
                    ' text can sit in different slots in the two tables.
                    texts(178) = StringTable5.GetResourceId(481327)
                    texts(291) = StringTable5.GetResourceId(612964)
                    texts(11) = StringTable5.GetResourceId(491774)
                    texts(182) = StringTable5.GetResourceId(613067)
                    texts(163) = StringTable5.GetResourceId(613186)
                    texts(47) = StringTable5.GetResourceId(613273)
                    ' 302 is the highest index filled in this branch. Slot 303, the last one
                    ' allocated, is left as Nothing.
                    texts(302) = StringTable5.GetResourceId(613362)
                    texts(112) = StringTable5.GetResourceId(472362)
                    texts(12) = StringTable5.GetResourceId(472431)
                    texts(20) = StringTable5.GetResourceId(472508)
                    texts(21) = StringTable5.GetResourceId(472638)
                    texts(22) = StringTable5.GetResourceId(613479)
                    texts(46) = StringTable5.GetResourceId(613586)
                    texts(170) = StringTable5.GetResourceId(613685)
                    texts(169) = StringTable5.GetResourceId(613784)
                    texts(13) = StringTable5.GetResourceId(613895)
                    texts(296) = StringTable5.GetResourceId(444190)
                    texts(297) = StringTable5.GetResourceId(444283)
                    texts(298) = StringTable5.GetResourceId(613978)
                    texts(300) = StringTable5.GetResourceId(614057)
                    texts(301) = StringTable5.GetResourceId(614154)
                    texts(15) = StringTable5.GetResourceId(444752)
                    texts(27) = StringTable5.GetResourceId(444853)
                    texts(23) = StringTable5.GetResourceId(614243)
                    texts(24) = StringTable5.GetResourceId(614366)
                    texts(26) = StringTable5.GetResourceId(445180)
                    texts(16) = StringTable5.GetResourceId(614473)
                    texts(17) = StringTable5.GetResourceId(614542)
                    texts(25) = StringTable5.GetResourceId(614621)
                    ' The 150s form a separate block in this branch: 150 and 152 to 157 are
                    ' filled, while 151 stays Nothing.
                    texts(150) = StringTable5.GetResourceId(614710)
                    texts(156) = StringTable5.GetResourceId(614819)
                    texts(154) = StringTable5.GetResourceId(614938)
                    texts(155) = StringTable5.GetResourceId(615043)
                    texts(157) = StringTable5.GetResourceId(615134)
                    texts(152) = StringTable5.GetResourceId(615231)
                    texts(153) = StringTable5.GetResourceId(615342)
                    texts(183) = StringTable5.GetResourceId(615459)
                    texts(290) = StringTable5.GetResourceId(556956)
                    texts(18) = StringTable5.GetResourceId(615542)
                    texts(19) = StringTable5.GetResourceId(615631)
                ' The layout differs from table 292. The bound is smaller, and slots such as 10,
                ' 28, 117, 118, 123, 144 and 171 are filled here but not there.
                Case Is = 293
                    heading = StringTable5.GetResourceId(485387)
                    ' With a bound of 301, indices 0 through 301 exist, and 301 is also the
                    ' highest slot written in this branch. Slots 302 and 303, which table 292
                    ' uses, are not in this array at all.
                    lastIndex = 301
                    ' The array from an earlier call, for example one that was sized to 303 for
                    ' table 292, is replaced here. No entries carry over between tables.
                    ReDim texts(lastIndex)
                    ' This branch writes 64 slots, against 61 in table 292. Index 0 and index 2
                    ' again stay Nothing.
                    texts(1) = StringTable5.GetResourceId(615789)
                    texts(9) = StringTable5.GetResourceId(615908)
                    texts(171) = StringTable5.GetResourceId(616102)
                    texts(8) = StringTable5.GetResourceId(616252)
                    texts(6) = StringTable5.GetResourceId(616363)
                    texts(117) = StringTable5.GetResourceId(616523)
                    texts(118) = StringTable5.GetResourceId(616679)
                    texts(3) = StringTable5.GetResourceId(616811)
                    texts(4) = StringTable5.GetResourceId(616959)
                    texts(112) = StringTable5.GetResourceId(617097)
                    texts(123) = StringTable5.GetResourceId(617237)
                    texts(172) = StringTable5.GetResourceId(617352)
                    texts(173) = StringTable5.GetResourceId(617482)
                    texts(7) = StringTable5.GetResourceId(617638)
                    texts(10) = StringTable5.GetResourceId(617737)
                    texts(5) = StringTable5.GetResourceId(617860)
                    texts(162) = StringTable5.GetResourceId(617953)
                    texts(163) = StringTable5.GetResourceId(618038)
                    texts(164) = StringTable5.GetResourceId(618127)
                    texts(166) = StringTable5.GetResourceId(618218)
                    texts(168) = StringTable5.GetResourceId(618309)
                    texts(169) = StringTable5.GetResourceId(618408)
                    texts(165) = StringTable5.GetResourceId(618493)
                    texts(45) = StringTable5.GetResourceId(442331)
                    texts(175) = StringTable5.GetResourceId(618570)
                    texts(181) = StringTable5.GetResourceId(481327)
                    texts(291) = StringTable5.GetResourceId(612964)
                    texts(11) = StringTable5.GetResourceId(491774)
                    texts(161) = StringTable5.GetResourceId(459674)
                    texts(47) = StringTable5.GetResourceId(459759)
                    texts(28) = StringTable5.GetResourceId(618718)
                    texts(144) = StringTable5.GetResourceId(459963)
                    texts(12) = StringTable5.GetResourceId(460032)
                    texts(20) = StringTable5.GetResourceId(618835)
                    texts(21) = StringTable5.GetResourceId(618965)
                    texts(22) = StringTable5.GetResourceId(619074)
                    texts(179) = StringTable5.GetResourceId(619181)
                    texts(178) = StringTable5.GetResourceId(619278)
                    texts(13) = StringTable5.GetResourceId(619387)
                    texts(296) = StringTable5.GetResourceId(444190)
                    texts(297) = StringTable5.GetResourceId(444283)
                    texts(298) = StringTable5.GetResourceId(619470)
                    ' Index 300 uses a different argument here (565395) than in table 292
                    ' (614057), even though the nearby slots 296 and 297 share their arguments.
                    texts(300) = StringTable5.GetResourceId(565395)
                    texts(301) = StringTable5.GetResourceId(619549)
                    texts(15) = StringTable5.GetResourceId(444752)
                    texts(27) = StringTable5.GetResourceId(444853)
                    texts(23) = StringTable5.GetResourceId(619638)
                    texts(24) = StringTable5.GetResourceId(619761)
                    texts(26) = StringTable5.GetResourceId(445180)
                    texts(16) = StringTable5.GetResourceId(445297)
                    texts(17) = StringTable5.GetResourceId(445366)
                    texts(25) = StringTable5.GetResourceId(445445)
                    texts(157) = StringTable5.GetResourceId(619868)
                    texts(158) = StringTable5.GetResourceId(619953)
                    texts(155) = StringTable5.GetResourceId(620038)
                    texts(156) = StringTable5.GetResourceId(620143)
                    texts(159) = StringTable5.GetResourceId(620234)
                    texts(180) = StringTable5.GetResourceId(620329)
                    texts(152) = StringTable5.GetResourceId(620410)
                    texts(153) = StringTable5.GetResourceId(620509)
                    texts(154) = StringTable5.GetResourceId(620598)
                    ' Slot 290 uses 485027 here, while table 292 uses 556956, so the same index
                    ' does not mean the same text across tables.
                    texts(290) = StringTable5.GetResourceId(485027)
                    texts(18) = StringTable5.GetResourceId(485144)
                    ' The final slot written for table 293. Any index not listed in this branch,
                    ' such as 100, stays Nothing.
                    texts(19) = StringTable5.GetResourceId(620687)
            End Select
        End Sub
    End Module
End Namespace
