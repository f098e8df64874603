' Fills a caller's caption string and a sparse text array for one of three numbered sections, 40,
' 41 or 42, using the strings that StringTable5.GetResourceId returns for fixed integer arguments.
' The single procedure branches on the section number, sets the caption and the array's upper
' bound, reallocates the array to that bound, and then writes selected slots. Callers receive
' results only through the ByRef parameters, so they read caption, upperBound and texts after the
' call. No return value or shared state is involved.
Namespace Charting
''' <summary>
''' Module members are shared and need no instance. LoadSection keeps no state between calls, so its
''' output depends only on sectionId and on what GetResourceId returns.
''' </summary>
Module StringTable3
    ''' <summary>
    ''' All four parameters are ByRef. sectionId is only read, while caption, upperBound and texts
    ''' are overwritten only when sectionId matches a Case. For any other value, including 0 or a
    ''' negative number, nothing is assigned, so the caller's previous caption, bound and array
    ''' survive unchanged and should be reset or checked if stale data matters.
    ''' </summary>
    Public Sub LoadSection(ByRef sectionId As Integer, ByRef caption As String, ByRef upperBound As Integer, ByRef texts() As String)
        ' There is no Case Else. The branches are listed as 41, 42, 40, but this order has no
        ' effect because Select Case runs only the single branch whose value matches.
        Select Case sectionId
            Case 41
                ' Sections 41 and 40 pass the same caption argument and use the same bound of 311.
                ' They therefore get the same caption and equally sized arrays, and differ only in
                ' which slots are filled and with what.
                caption = StringTable5.GetResourceId(457693)
                upperBound = 311
                ' ReDim without Preserve replaces whatever array the caller passed with a new one
                ' of upperBound + 1 elements, indexes 0 to upperBound, all initialised to Nothing.
                ' Earlier contents are discarded rather than merged; here 311 gives 312 slots.
                ReDim texts(upperBound)
                ' Slot 0 is never written in any branch, so indexing is effectively one-based and
                ' texts(0) is Nothing after every matching call. Each index is assigned at most
                ' once per branch, so no slot is overwritten later in the same branch.
                texts(1) = StringTable5.GetResourceId(457770)
                texts(8) = StringTable5.GetResourceId(457893)
                texts(7) = StringTable5.GetResourceId(458045)
                texts(5) = StringTable5.GetResourceId(458177)
                texts(9) = StringTable5.GetResourceId(458304)
                ' Filled indexes are sparse. In this branch 2, 4, 6 and 14, among many others,
                ' stay Nothing, so consumers must test each slot for Nothing rather than assume
                ' every index up to upperBound holds text.
                texts(144) = StringTable5.GetResourceId(458409)
                texts(3) = StringTable5.GetResourceId(458514)
                texts(128) = StringTable5.GetResourceId(458660)
                texts(10) = StringTable5.GetResourceId(458751)
                texts(291) = StringTable5.GetResourceId(458881)
                texts(292) = StringTable5.GetResourceId(458964)
                texts(293) = StringTable5.GetResourceId(459053)
                texts(294) = StringTable5.GetResourceId(459144)
                ' Although upperBound is 311, this branch never assigns texts(311), so the last
                ' slot stays Nothing here while section 40 fills it.
                texts(308) = StringTable5.GetResourceId(459235)
                texts(310) = StringTable5.GetResourceId(459314)
                texts(309) = StringTable5.GetResourceId(459403)
                ' The arguments for slot 45 (442331) and for slots 295, 11, 161 and 47 that follow
                ' are repeated in section 40. Editing one of these entries in one branch leaves
                ' the matching slot in the other section as it was.
                texts(45) = StringTable5.GetResourceId(442331)
                texts(295) = StringTable5.GetResourceId(459480)
                texts(11) = StringTable5.GetResourceId(459581)
                texts(161) = StringTable5.GetResourceId(459674)
                texts(47) = StringTable5.GetResourceId(459759)
                texts(28) = StringTable5.GetResourceId(459848)
                texts(46) = StringTable5.GetResourceId(459963)
                texts(12) = StringTable5.GetResourceId(460032)
                texts(20) = StringTable5.GetResourceId(460109)
                texts(21) = StringTable5.GetResourceId(460239)
                texts(22) = StringTable5.GetResourceId(460348)
                texts(118) = StringTable5.GetResourceId(460443)
                texts(13) = StringTable5.GetResourceId(460526)
                texts(296) = StringTable5.GetResourceId(460609)
                texts(297) = StringTable5.GetResourceId(460702)
                texts(298) = StringTable5.GetResourceId(460799)
                texts(300) = StringTable5.GetResourceId(460878)
                texts(301) = StringTable5.GetResourceId(460975)
                texts(15) = StringTable5.GetResourceId(461064)
                texts(27) = StringTable5.GetResourceId(461165)
                texts(23) = StringTable5.GetResourceId(461262)
                texts(24) = StringTable5.GetResourceId(461385)
                texts(26) = StringTable5.GetResourceId(461492)
                texts(16) = StringTable5.GetResourceId(461609)
                texts(17) = StringTable5.GetResourceId(461678)
                texts(25) = StringTable5.GetResourceId(461757)
                texts(150) = StringTable5.GetResourceId(461846)
                texts(152) = StringTable5.GetResourceId(461949)
                texts(153) = StringTable5.GetResourceId(462056)
                texts(154) = StringTable5.GetResourceId(462151)
                texts(155) = StringTable5.GetResourceId(462242)
                texts(156) = StringTable5.GetResourceId(462351)
                texts(157) = StringTable5.GetResourceId(462460)
                texts(151) = StringTable5.GetResourceId(462557)
                texts(290) = StringTable5.GetResourceId(462678)
                texts(18) = StringTable5.GetResourceId(462797)
                texts(19) = StringTable5.GetResourceId(462886)
            ' Section 42 has its own caption argument and a much smaller bound than the other two
            ' sections.
            Case 42
                caption = StringTable5.GetResourceId(463044)
                ' With upperBound 81, ReDim yields 82 elements, indexes 0 to 81. texts(81) is
                ' filled below, but texts(2), texts(38), texts(39), texts(43) to texts(45) and
                ' texts(64) to texts(80) are never assigned and remain Nothing.
                upperBound = 81
                ReDim texts(upperBound)
                texts(1) = StringTable5.GetResourceId(463117)
                texts(19) = StringTable5.GetResourceId(463599)
                texts(20) = StringTable5.GetResourceId(463755)
                texts(3) = StringTable5.GetResourceId(463866)
                texts(4) = StringTable5.GetResourceId(463941)
                texts(5) = StringTable5.GetResourceId(464018)
                texts(6) = StringTable5.GetResourceId(464093)
                texts(7) = StringTable5.GetResourceId(464170)
                texts(8) = StringTable5.GetResourceId(464245)
                texts(9) = StringTable5.GetResourceId(464322)
                texts(10) = StringTable5.GetResourceId(464397)
                texts(11) = StringTable5.GetResourceId(464476)
                texts(12) = StringTable5.GetResourceId(464553)
                texts(13) = StringTable5.GetResourceId(464632)
                texts(14) = StringTable5.GetResourceId(464709)
                texts(15) = StringTable5.GetResourceId(464788)
                texts(16) = StringTable5.GetResourceId(464865)
                texts(17) = StringTable5.GetResourceId(464944)
                texts(18) = StringTable5.GetResourceId(465021)
                texts(81) = StringTable5.GetResourceId(465100)
                texts(40) = StringTable5.GetResourceId(465302)
                texts(41) = StringTable5.GetResourceId(465369)
                texts(42) = StringTable5.GetResourceId(465442)
                texts(46) = StringTable5.GetResourceId(465513)
                texts(47) = StringTable5.GetResourceId(465574)
                texts(48) = StringTable5.GetResourceId(465635)
                texts(49) = StringTable5.GetResourceId(465696)
                texts(50) = StringTable5.GetResourceId(465757)
                texts(51) = StringTable5.GetResourceId(465818)
                texts(52) = StringTable5.GetResourceId(465879)
                texts(53) = StringTable5.GetResourceId(465940)
                texts(54) = StringTable5.GetResourceId(466001)
                texts(55) = StringTable5.GetResourceId(466104)
                texts(21) = StringTable5.GetResourceId(466242)
                texts(22) = StringTable5.GetResourceId(466514)
                texts(28) = StringTable5.GetResourceId(466766)
                texts(27) = StringTable5.GetResourceId(466904)
                texts(23) = StringTable5.GetResourceId(467003)
                texts(26) = StringTable5.GetResourceId(467141)
                texts(24) = StringTable5.GetResourceId(467248)
                texts(25) = StringTable5.GetResourceId(467337)
                texts(56) = StringTable5.GetResourceId(467426)
                texts(57) = StringTable5.GetResourceId(467537)
                texts(29) = StringTable5.GetResourceId(467646)
                texts(63) = StringTable5.GetResourceId(467725)
                texts(30) = StringTable5.GetResourceId(467810)
                texts(32) = StringTable5.GetResourceId(467911)
                texts(31) = StringTable5.GetResourceId(468020)
                texts(33) = StringTable5.GetResourceId(468113)
                texts(58) = StringTable5.GetResourceId(468194)
                texts(59) = StringTable5.GetResourceId(468285)
                texts(60) = StringTable5.GetResourceId(468380)
                texts(61) = StringTable5.GetResourceId(468475)
                texts(34) = StringTable5.GetResourceId(468562)
                texts(35) = StringTable5.GetResourceId(468683)
                texts(36) = StringTable5.GetResourceId(468792)
                texts(37) = StringTable5.GetResourceId(468911)
                texts(62) = StringTable5.GetResourceId(469002)
            ' Section 40 fills slots 2, 4, 6, 112, 117, 123, 142, 145, 170, 171, 306, 307 and 311,
            ' which section 41 leaves empty. Slots 156 and 157 are filled only in section 41. Code
            ' that expects a given index to hold text must account for which section was loaded.
            Case 40
                caption = StringTable5.GetResourceId(457693)
                upperBound = 311
                ReDim texts(upperBound)
                texts(1) = StringTable5.GetResourceId(469105)
                texts(8) = StringTable5.GetResourceId(469216)
                texts(7) = StringTable5.GetResourceId(469368)
                texts(5) = StringTable5.GetResourceId(469500)
                texts(2) = StringTable5.GetResourceId(469650)
                texts(6) = StringTable5.GetResourceId(469763)
                texts(3) = StringTable5.GetResourceId(469895)
                texts(128) = StringTable5.GetResourceId(470018)
                texts(144) = StringTable5.GetResourceId(470109)
                texts(9) = StringTable5.GetResourceId(470216)
                texts(4) = StringTable5.GetResourceId(470311)
                texts(10) = StringTable5.GetResourceId(470404)
                texts(170) = StringTable5.GetResourceId(470531)
                texts(171) = StringTable5.GetResourceId(470600)
                texts(123) = StringTable5.GetResourceId(470681)
                texts(142) = StringTable5.GetResourceId(470879)
                texts(117) = StringTable5.GetResourceId(470954)
                ' This is the only branch of the two 311-sized sections that writes the top slot,
                ' so here texts(upperBound) is populated.
                texts(311) = StringTable5.GetResourceId(471122)
                texts(291) = StringTable5.GetResourceId(471185)
                texts(292) = StringTable5.GetResourceId(471270)
                texts(293) = StringTable5.GetResourceId(471359)
                texts(306) = StringTable5.GetResourceId(471468)
                texts(307) = StringTable5.GetResourceId(471581)
                texts(294) = StringTable5.GetResourceId(471662)
                texts(308) = StringTable5.GetResourceId(471753)
                texts(310) = StringTable5.GetResourceId(471844)
                texts(309) = StringTable5.GetResourceId(471974)
                texts(145) = StringTable5.GetResourceId(472051)
                texts(45) = StringTable5.GetResourceId(442331)
                texts(295) = StringTable5.GetResourceId(459480)
                texts(11) = StringTable5.GetResourceId(459581)
                texts(161) = StringTable5.GetResourceId(459674)
                texts(47) = StringTable5.GetResourceId(459759)
                texts(112) = StringTable5.GetResourceId(472166)
                texts(28) = StringTable5.GetResourceId(472247)
                texts(46) = StringTable5.GetResourceId(472362)
                texts(12) = StringTable5.GetResourceId(472431)
                texts(20) = StringTable5.GetResourceId(472508)
                texts(21) = StringTable5.GetResourceId(472638)
                texts(22) = StringTable5.GetResourceId(472747)
                texts(118) = StringTable5.GetResourceId(472844)
                texts(13) = StringTable5.GetResourceId(472951)
                texts(296) = StringTable5.GetResourceId(473034)
                texts(297) = StringTable5.GetResourceId(473127)
                texts(298) = StringTable5.GetResourceId(473224)
                texts(300) = StringTable5.GetResourceId(473303)
                texts(301) = StringTable5.GetResourceId(473400)
                ' Slots 15, 27, 26, 16, 17 and 25 here pass arguments from a different range than
                ' the same slots in section 41. For example, slot 15 uses 444752 here versus
                ' 461064 there, so the two sections fetch these slots through separate calls.
                texts(15) = StringTable5.GetResourceId(444752)
                texts(27) = StringTable5.GetResourceId(444853)
                texts(23) = StringTable5.GetResourceId(473489)
                texts(24) = StringTable5.GetResourceId(473612)
                texts(26) = StringTable5.GetResourceId(445180)
                texts(16) = StringTable5.GetResourceId(445297)
                texts(17) = StringTable5.GetResourceId(445366)
                texts(25) = StringTable5.GetResourceId(445445)
                texts(150) = StringTable5.GetResourceId(473719)
                texts(152) = StringTable5.GetResourceId(473822)
                texts(153) = StringTable5.GetResourceId(473952)
                texts(154) = StringTable5.GetResourceId(474047)
                texts(155) = StringTable5.GetResourceId(474140)
                texts(151) = StringTable5.GetResourceId(474237)
                texts(290) = StringTable5.GetResourceId(474342)
                texts(18) = StringTable5.GetResourceId(474461)
                ' After a matching branch, upperBound equals UBound(texts) because ReDim used it
                ' directly. A caller can loop from 1 To upperBound and skip entries that are
                ' Nothing.
                texts(19) = StringTable5.GetResourceId(474550)
        End Select
    End Sub
End Module
End Namespace
