' Builds a sparse, numbered table of strings for a given table id, fetching every string and the
' table's name from StringTable5.GetResourceId with a fixed number per slot. FillStringTable is
' the only routine, and it returns everything through its ByRef parameters: the table name, the
' array's upper bound and a freshly sized array. Seven ids are recognised (157, 169, 195, 229,
' 230, 254 and 255), and ids 195, 229 and 230 share one branch that differs only in ten slots. Any
' slot no branch writes, index 0 included, stays Nothing, so callers must check each element
' before using it. The module keeps no state between calls.
Namespace Charting
Module StringTables9
    ''' <summary>
    ''' Only tableName, lastIndex and entries are written, and tableId is read but never changed
    ''' despite being ByRef. For an unrecognised id no Case matches and there is no outer Case Else,
    ''' so all three outputs keep whatever values the caller passed in. Callers should therefore
    ''' preset them, or compare them afterwards, if they need to detect a miss. Each call performs a
    ''' fresh GetResourceId lookup for every slot it fills, because nothing is cached here.
    ''' </summary>
    Public Sub FillStringTable(ByRef tableId As Integer, ByRef tableName As String, ByRef lastIndex As Integer, ByRef entries() As String)

        ' Each branch follows the same order: set the name, set the upper bound, resize the array,
        ' then fill the slots. The ReDim has to come before any indexed assignment, or a caller's
        ' shorter array would cause an index-out-of-range error.
        Select Case tableId
            Case 157
                tableName = StringTable5.GetResourceId(485387)
                ' lastIndex is the array's upper bound, not its length: with 307 the array has 308
                ' elements, 0 through 307. Here 307 is also the highest slot written.
                lastIndex = 307
                ' ReDim without Preserve discards any array the caller passed in and creates a new
                ' one whose elements are all Nothing. Slots not assigned below, for example 0, 14
                ' and 29 through 44 in this branch, therefore remain Nothing.
                ReDim entries(lastIndex)

                ' Every index is written only once in this branch, so reordering these lines
                ' changes nothing. The slot numbers are scattered, and listing them sorted only
                ' helps when checking for gaps.
                entries(1) = StringTable5.GetResourceId(769157)
                entries(8) = StringTable5.GetResourceId(769282)
                entries(7) = StringTable5.GetResourceId(769434)
                entries(5) = StringTable5.GetResourceId(769566)
                entries(2) = StringTable5.GetResourceId(769714)
                entries(6) = StringTable5.GetResourceId(769827)
                entries(3) = StringTable5.GetResourceId(769959)
                entries(9) = StringTable5.GetResourceId(770091)
                entries(10) = StringTable5.GetResourceId(770233)
                entries(4) = StringTable5.GetResourceId(770346)
                ' Slots from 290 upward form a separate high block. In this branch 299, 304 and
                ' 305 are skipped within it, so those slots remain Nothing.
                entries(291) = StringTable5.GetResourceId(452257)
                entries(292) = StringTable5.GetResourceId(770473)
                entries(293) = StringTable5.GetResourceId(770562)
                entries(306) = StringTable5.GetResourceId(770671)
                entries(307) = StringTable5.GetResourceId(770784)
                entries(294) = StringTable5.GetResourceId(770865)
                entries(295) = StringTable5.GetResourceId(770956)
                ' Some arguments recur across branches, such as 442331 here and 444752 and 444853
                ' further down. Those slots receive the same string in every table that uses them,
                ' and changing the number in one branch leaves the others untouched.
                entries(45) = StringTable5.GetResourceId(442331)
                entries(128) = StringTable5.GetResourceId(771033)
                entries(302) = StringTable5.GetResourceId(481327)
                entries(303) = StringTable5.GetResourceId(771160)
                entries(11) = StringTable5.GetResourceId(491774)
                entries(112) = StringTable5.GetResourceId(771243)
                entries(161) = StringTable5.GetResourceId(613186)
                entries(47) = StringTable5.GetResourceId(613273)
                entries(28) = StringTable5.GetResourceId(472247)
                entries(46) = StringTable5.GetResourceId(472362)
                entries(12) = StringTable5.GetResourceId(472431)
                entries(20) = StringTable5.GetResourceId(771322)
                entries(21) = StringTable5.GetResourceId(472638)
                entries(22) = StringTable5.GetResourceId(771452)
                entries(13) = StringTable5.GetResourceId(771537)
                entries(296) = StringTable5.GetResourceId(555366)
                entries(297) = StringTable5.GetResourceId(555459)
                entries(298) = StringTable5.GetResourceId(771620)
                entries(300) = StringTable5.GetResourceId(771699)
                entries(301) = StringTable5.GetResourceId(771796)
                entries(15) = StringTable5.GetResourceId(444752)
                entries(27) = StringTable5.GetResourceId(444853)
                entries(23) = StringTable5.GetResourceId(771885)
                entries(24) = StringTable5.GetResourceId(772006)
                entries(26) = StringTable5.GetResourceId(445180)
                entries(16) = StringTable5.GetResourceId(445297)
                entries(17) = StringTable5.GetResourceId(445366)
                entries(25) = StringTable5.GetResourceId(445445)
                ' Slots 150 through 157 are filled in every branch, but each table uses different
                ' GetResourceId numbers for most of them, so they are table-specific. Case 169
                ' fills only 150 through 155.
                entries(153) = StringTable5.GetResourceId(772111)
                entries(154) = StringTable5.GetResourceId(772218)
                entries(155) = StringTable5.GetResourceId(772323)
                entries(156) = StringTable5.GetResourceId(772418)
                entries(157) = StringTable5.GetResourceId(772509)
                entries(150) = StringTable5.GetResourceId(772604)
                entries(151) = StringTable5.GetResourceId(772713)
                entries(152) = StringTable5.GetResourceId(772816)
                ' Slot 290 is filled at the end of every branch. Every branch except this one
                ' passes the same numbers for 290, 18 and 19 (485027, 485144 and 620687).
                entries(290) = StringTable5.GetResourceId(556956)
                entries(18) = StringTable5.GetResourceId(557075)
                entries(19) = StringTable5.GetResourceId(557164)


            ' This branch has the largest upper bound of all the tables. Unlike case 157, it also
            ' fills slots in the 160s and 170s, so its set of filled slots differs from 157's even
            ' where the index numbers overlap.
            Case 169
                tableName = StringTable5.GetResourceId(742738)
                ' An upper bound of 314 gives 315 elements. Slot 314 is written below, so the
                ' highest index written matches lastIndex here.
                lastIndex = 314
                ReDim entries(lastIndex)

                ' Slots 12 and 13 are never written in this branch, although cases 157 and 254
                ' fill them, so callers indexing those slots for table 169 get Nothing.
                entries(1) = StringTable5.GetResourceId(772915)

                entries(7) = StringTable5.GetResourceId(773028)
                entries(6) = StringTable5.GetResourceId(773186)

                entries(8) = StringTable5.GetResourceId(773318)
                entries(9) = StringTable5.GetResourceId(773470)
                entries(10) = StringTable5.GetResourceId(773610)
                entries(2) = StringTable5.GetResourceId(773742)
                entries(3) = StringTable5.GetResourceId(773853)

                entries(4) = StringTable5.GetResourceId(773983)
                entries(11) = StringTable5.GetResourceId(774141)
                entries(303) = StringTable5.GetResourceId(774287)
                entries(5) = StringTable5.GetResourceId(774380)
                ' Slot 291 uses 421752 here and in cases 254 and 255. Cases 157 and 195/229/230
                ' each use a different number, so 291 is shared by only some of the tables.
                entries(291) = StringTable5.GetResourceId(421752)
                entries(292) = StringTable5.GetResourceId(564399)
                entries(293) = StringTable5.GetResourceId(564488)
                entries(294) = StringTable5.GetResourceId(774510)
                entries(295) = StringTable5.GetResourceId(774591)
                entries(311) = StringTable5.GetResourceId(774682)
                entries(313) = StringTable5.GetResourceId(774787)
                entries(312) = StringTable5.GetResourceId(774888)
                entries(304) = StringTable5.GetResourceId(774989)
                ' Slots 161 to 193 in this branch come in no contiguous run: for example 165, 167
                ' to 171 and 185 to 191 are left Nothing.
                entries(166) = StringTable5.GetResourceId(747222)
                entries(164) = StringTable5.GetResourceId(775207)
                entries(23) = StringTable5.GetResourceId(747568)
                entries(172) = StringTable5.GetResourceId(747681)
                entries(192) = StringTable5.GetResourceId(747788)
                entries(178) = StringTable5.GetResourceId(747915)
                entries(307) = StringTable5.GetResourceId(748083)
                entries(305) = StringTable5.GetResourceId(748174)
                entries(306) = StringTable5.GetResourceId(748301)
                entries(309) = StringTable5.GetResourceId(748469)
                entries(310) = StringTable5.GetResourceId(748562)
                entries(314) = StringTable5.GetResourceId(748643)
                entries(182) = StringTable5.GetResourceId(775345)
                entries(193) = StringTable5.GetResourceId(775438)
                entries(183) = StringTable5.GetResourceId(775525)
                entries(299) = StringTable5.GetResourceId(775624)
                entries(180) = StringTable5.GetResourceId(775711)
                entries(28) = StringTable5.GetResourceId(775800)
                entries(175) = StringTable5.GetResourceId(775917)
                entries(184) = StringTable5.GetResourceId(775986)
                entries(161) = StringTable5.GetResourceId(694400)
                entries(21) = StringTable5.GetResourceId(776059)
                entries(162) = StringTable5.GetResourceId(776170)
                entries(176) = StringTable5.GetResourceId(776259)
                entries(163) = StringTable5.GetResourceId(694858)
                entries(296) = StringTable5.GetResourceId(631776)
                entries(297) = StringTable5.GetResourceId(631869)
                entries(298) = StringTable5.GetResourceId(776336)
                entries(300) = StringTable5.GetResourceId(444459)
                entries(301) = StringTable5.GetResourceId(695020)
                ' Slots 15, 27, 26, 16, 17 and 25 use the same six arguments in cases 157, 169,
                ' 254 and 255. Only the 195/229/230 branch passes different numbers for 26, 16, 17
                ' and 25.
                entries(15) = StringTable5.GetResourceId(444752)
                entries(27) = StringTable5.GetResourceId(444853)
                entries(308) = StringTable5.GetResourceId(776415)
                entries(24) = StringTable5.GetResourceId(776536)
                entries(26) = StringTable5.GetResourceId(445180)
                entries(16) = StringTable5.GetResourceId(445297)
                entries(17) = StringTable5.GetResourceId(445366)
                entries(25) = StringTable5.GetResourceId(445445)
                entries(153) = StringTable5.GetResourceId(776641)
                entries(154) = StringTable5.GetResourceId(776732)
                entries(150) = StringTable5.GetResourceId(776815)
                entries(151) = StringTable5.GetResourceId(776932)
                entries(152) = StringTable5.GetResourceId(777027)
                entries(155) = StringTable5.GetResourceId(777118)
                ' Unlike case 157, this branch uses the shared trio of numbers for slots 290, 18
                ' and 19.
                entries(290) = StringTable5.GetResourceId(485027)
                entries(18) = StringTable5.GetResourceId(485144)
                entries(19) = StringTable5.GetResourceId(620687)


            ' Three ids share one branch, so they get the same name and the same upper bound of
            ' 310. They also share every slot assigned after the inner Select, and differ only in
            ' the ten slots set inside it.
            Case 195, 229, 230
                tableName = StringTable5.GetResourceId(485387)
                ' Slot 310 is never written for any of these three ids, so the top element is
                ' always Nothing and the highest filled index is 309.
                lastIndex = 310
                ReDim entries(lastIndex)

                ' The inner Select runs before the common assignments, and its slot set (1, 7, 23,
                ' 24, 143, 150, 151 and 307, plus two id-specific slots) never overlaps the common
                ' slots below. Because of that, the order of the two parts does not matter. If a
                ' common line were added for any of these indices, it would silently overwrite the
                ' per-id value.
                Select Case tableId
                    ' For 229 the two id-specific slots are 161 and 118; for 195 they are 145 and
                    ' 3; for 230 they are 162 and 123. Each id therefore fills slots the other two
                    ' leave as Nothing.
                    Case 229
                        entries(1) = StringTable5.GetResourceId(777213)
                        entries(161) = StringTable5.GetResourceId(777355)
                        entries(118) = StringTable5.GetResourceId(777493)
                        entries(7) = StringTable5.GetResourceId(777633)
                        entries(143) = StringTable5.GetResourceId(777763)
                        entries(23) = StringTable5.GetResourceId(495666)
                        entries(24) = StringTable5.GetResourceId(495789)
                        entries(150) = StringTable5.GetResourceId(777856)
                        entries(151) = StringTable5.GetResourceId(777941)
                        entries(307) = StringTable5.GetResourceId(496066)

                    ' Slot 143 here receives the same argument, 777763, as in case 229, so ids 195
                    ' and 229 return the same string there while 230 uses 779252.
                    Case 195
                        entries(1) = StringTable5.GetResourceId(778026)
                        entries(145) = StringTable5.GetResourceId(778160)
                        entries(3) = StringTable5.GetResourceId(778292)
                        entries(7) = StringTable5.GetResourceId(778426)
                        ' Slot 3 is filled only for id 195 in this shared branch. For 229 and 230
                        ' it stays Nothing, because the common block below does not write it.
                        entries(143) = StringTable5.GetResourceId(777763)
                        entries(23) = StringTable5.GetResourceId(494744)
                        entries(24) = StringTable5.GetResourceId(494865)
                        entries(150) = StringTable5.GetResourceId(778556)
                        entries(151) = StringTable5.GetResourceId(778647)
                        entries(307) = StringTable5.GetResourceId(495152)

                    ' Case Else is reached only by id 230, since the outer Case already limits
                    ' tableId to 195, 229 or 230.
                    Case Else
                        entries(1) = StringTable5.GetResourceId(778738)
                        entries(162) = StringTable5.GetResourceId(778880)
                        entries(123) = StringTable5.GetResourceId(778999)
                        entries(7) = StringTable5.GetResourceId(779122)
                        entries(143) = StringTable5.GetResourceId(779252)
                        entries(23) = StringTable5.GetResourceId(496633)
                        entries(24) = StringTable5.GetResourceId(496756)
                        entries(150) = StringTable5.GetResourceId(779345)
                        entries(151) = StringTable5.GetResourceId(779430)
                        entries(307) = StringTable5.GetResourceId(497033)
                End Select

                ' From here on every assignment applies equally to 195, 229 and 230. For example,
                ' slot 9 receives the string for 779515 whichever of the three ids was passed.
                entries(9) = StringTable5.GetResourceId(779515)
                entries(8) = StringTable5.GetResourceId(779665)
                entries(117) = StringTable5.GetResourceId(779797)
                entries(4) = StringTable5.GetResourceId(779922)
                entries(163) = StringTable5.GetResourceId(780066)
                entries(128) = StringTable5.GetResourceId(780191)
                entries(2) = StringTable5.GetResourceId(780333)
                entries(6) = StringTable5.GetResourceId(780456)

                ' Slot 164 is written here and in case 169, but with different arguments, so the
                ' two tables hold different strings at that index.
                entries(164) = StringTable5.GetResourceId(498199)
                entries(291) = StringTable5.GetResourceId(458881)
                entries(292) = StringTable5.GetResourceId(780600)
                entries(293) = StringTable5.GetResourceId(780689)
                entries(305) = StringTable5.GetResourceId(780780)
                entries(306) = StringTable5.GetResourceId(780887)
                entries(296) = StringTable5.GetResourceId(780990)
                entries(308) = StringTable5.GetResourceId(781081)
                entries(309) = StringTable5.GetResourceId(781184)

                entries(294) = StringTable5.GetResourceId(781301)
                ' Slots 174, 175 and 179 are filled in this branch. Case 157 leaves them Nothing,
                ' and case 169 fills only 175 of them.
                entries(45) = StringTable5.GetResourceId(442331)
                entries(174) = StringTable5.GetResourceId(499311)
                entries(175) = StringTable5.GetResourceId(499449)

                entries(304) = StringTable5.GetResourceId(491586)
                entries(303) = StringTable5.GetResourceId(499595)

                entries(11) = StringTable5.GetResourceId(491774)
                entries(179) = StringTable5.GetResourceId(459674)

                entries(47) = StringTable5.GetResourceId(459759)
                entries(28) = StringTable5.GetResourceId(476199)
                entries(112) = StringTable5.GetResourceId(459963)
                entries(12) = StringTable5.GetResourceId(460032)
                entries(20) = StringTable5.GetResourceId(491869)
                entries(22) = StringTable5.GetResourceId(491999)
                entries(21) = StringTable5.GetResourceId(492126)
                entries(46) = StringTable5.GetResourceId(492235)
                entries(13) = StringTable5.GetResourceId(492322)
                entries(297) = StringTable5.GetResourceId(492405)
                entries(298) = StringTable5.GetResourceId(492498)
                entries(299) = StringTable5.GetResourceId(492595)
                entries(301) = StringTable5.GetResourceId(492674)
                entries(302) = StringTable5.GetResourceId(492771)
                ' Slots 15 and 27 use the same arguments as in every other branch, while the
                ' neighbouring 26, 16, 17 and 25 use numbers unique to this branch.
                entries(15) = StringTable5.GetResourceId(444752)
                entries(27) = StringTable5.GetResourceId(444853)
                entries(26) = StringTable5.GetResourceId(492860)
                entries(16) = StringTable5.GetResourceId(492977)
                entries(17) = StringTable5.GetResourceId(493046)
                entries(25) = StringTable5.GetResourceId(493125)
                entries(153) = StringTable5.GetResourceId(493214)
                entries(154) = StringTable5.GetResourceId(493319)
                entries(155) = StringTable5.GetResourceId(493422)
                entries(156) = StringTable5.GetResourceId(493509)
                entries(157) = StringTable5.GetResourceId(493594)
                entries(178) = StringTable5.GetResourceId(493685)
                entries(152) = StringTable5.GetResourceId(493772)
                ' The common tail again uses the shared numbers for 290, 18 and 19, so all three
                ' ids in this branch get the same strings there as cases 169, 254 and 255.
                entries(290) = StringTable5.GetResourceId(485027)
                entries(18) = StringTable5.GetResourceId(485144)
                entries(19) = StringTable5.GetResourceId(620687)


            ' Case 254 uses the same name argument as case 255 (457693), so the two tables report
            ' the same tableName. They still differ in size and in most slot values.
            Case 254
                tableName = StringTable5.GetResourceId(457693)
                ' The array gets 304 elements, 0 through 303, but slot 303 is never assigned here,
                ' so the highest filled index is 302.
                lastIndex = 303
                ReDim entries(lastIndex)

                ' Slots 1 through 8 are filled below, but 9 and 10 are not, unlike cases 157, 169
                ' and 255.
                entries(1) = StringTable5.GetResourceId(781378)

                entries(7) = StringTable5.GetResourceId(781512)
                entries(6) = StringTable5.GetResourceId(781664)
                entries(4) = StringTable5.GetResourceId(781794)
                entries(8) = StringTable5.GetResourceId(781913)
                entries(2) = StringTable5.GetResourceId(782047)
                entries(3) = StringTable5.GetResourceId(782177)
                entries(5) = StringTable5.GetResourceId(782309)
                ' Slots 291 through 293 use the same arguments as case 169 (421752, 564399 and
                ' 564488), so those entries match between tables 169 and 254.
                entries(291) = StringTable5.GetResourceId(421752)
                entries(292) = StringTable5.GetResourceId(564399)
                entries(293) = StringTable5.GetResourceId(564488)
                entries(294) = StringTable5.GetResourceId(612464)
                ' Slots 299, 303 and 304 are never filled in this branch, so they read as Nothing.
                entries(302) = StringTable5.GetResourceId(724471)
                entries(45) = StringTable5.GetResourceId(442331)
                entries(295) = StringTable5.GetResourceId(459480)
                entries(11) = StringTable5.GetResourceId(459581)
                entries(161) = StringTable5.GetResourceId(459674)
                entries(47) = StringTable5.GetResourceId(459759)
                entries(28) = StringTable5.GetResourceId(459848)
                entries(46) = StringTable5.GetResourceId(459963)
                entries(12) = StringTable5.GetResourceId(460032)
                entries(20) = StringTable5.GetResourceId(669342)
                entries(21) = StringTable5.GetResourceId(555127)
                entries(22) = StringTable5.GetResourceId(782426)
                entries(13) = StringTable5.GetResourceId(476697)
                entries(296) = StringTable5.GetResourceId(444190)
                entries(297) = StringTable5.GetResourceId(452971)
                entries(298) = StringTable5.GetResourceId(565316)
                entries(300) = StringTable5.GetResourceId(565395)
                entries(301) = StringTable5.GetResourceId(565492)
                entries(15) = StringTable5.GetResourceId(444752)
                entries(27) = StringTable5.GetResourceId(444853)
                entries(23) = StringTable5.GetResourceId(782521)
                entries(24) = StringTable5.GetResourceId(782642)
                entries(26) = StringTable5.GetResourceId(445180)
                entries(16) = StringTable5.GetResourceId(445297)
                entries(17) = StringTable5.GetResourceId(445366)
                entries(25) = StringTable5.GetResourceId(445445)
                ' Slots 150 through 157 are all filled here, each with a number not used by the
                ' other branches.
                entries(150) = StringTable5.GetResourceId(782747)
                entries(155) = StringTable5.GetResourceId(782854)
                entries(156) = StringTable5.GetResourceId(782961)
                entries(153) = StringTable5.GetResourceId(783060)
                entries(154) = StringTable5.GetResourceId(783147)
                entries(157) = StringTable5.GetResourceId(783240)
                entries(151) = StringTable5.GetResourceId(783337)
                entries(152) = StringTable5.GetResourceId(783452)
                ' The branch ends with the shared numbers for 290, 18 and 19, the same arguments
                ' used in cases 169, 195/229/230 and 255.
                entries(290) = StringTable5.GetResourceId(485027)
                entries(18) = StringTable5.GetResourceId(485144)
                entries(19) = StringTable5.GetResourceId(620687)


            ' This branch shares its name argument with case 254 and many argument numbers in the
            ' 44xxxx to 56xxxx range with it. It adds slots 9 through 12, 112, 115, 118, 123, 179
            ' and 305 through 309, which case 254 does not fill.
            Case 255
                tableName = StringTable5.GetResourceId(457693)
                ' An upper bound of 309 gives 310 elements. Slot 309 is written below, so
                ' lastIndex equals the highest filled index.
                lastIndex = 309
                ReDim entries(lastIndex)

                ' Slots 1 through 12 are all filled in this branch, and 13 is filled further down.
                ' Slot 14 is left Nothing, as in every other table.
                entries(1) = StringTable5.GetResourceId(783567)

                entries(10) = StringTable5.GetResourceId(783694)
                entries(9) = StringTable5.GetResourceId(783846)
                entries(6) = StringTable5.GetResourceId(783978)
                entries(5) = StringTable5.GetResourceId(784108)
                entries(12) = StringTable5.GetResourceId(784233)

                entries(11) = StringTable5.GetResourceId(784360)
                entries(2) = StringTable5.GetResourceId(784487)
                entries(3) = StringTable5.GetResourceId(784621)
                entries(4) = StringTable5.GetResourceId(784767)
                entries(8) = StringTable5.GetResourceId(784913)
                entries(7) = StringTable5.GetResourceId(785051)
                ' Slots 291 through 309 are filled except 299, 303 and 304, so those three slots
                ' stay Nothing.
                entries(291) = StringTable5.GetResourceId(421752)
                entries(292) = StringTable5.GetResourceId(785181)
                entries(293) = StringTable5.GetResourceId(785270)
                entries(305) = StringTable5.GetResourceId(785361)
                entries(306) = StringTable5.GetResourceId(785440)
                entries(294) = StringTable5.GetResourceId(785519)
                entries(307) = StringTable5.GetResourceId(785610)
                entries(308) = StringTable5.GetResourceId(785725)
                entries(309) = StringTable5.GetResourceId(785840)
                entries(302) = StringTable5.GetResourceId(785931)
                entries(45) = StringTable5.GetResourceId(442331)
                entries(295) = StringTable5.GetResourceId(459480)
                ' Here 459581 goes to slot 115 and 459674 to slot 179, whereas case 254 puts the
                ' same two arguments at slots 11 and 161. The same string therefore sits at
                ' different indices in the two tables.
                entries(115) = StringTable5.GetResourceId(459581)
                entries(179) = StringTable5.GetResourceId(459674)

                entries(47) = StringTable5.GetResourceId(459759)
                entries(28) = StringTable5.GetResourceId(476199)
                entries(112) = StringTable5.GetResourceId(459963)
                ' Slot 118 takes 460032, which case 254 and the 195/229/230 branch put at slot 12.
                ' In this table slot 12 was already filled above with a different argument.
                entries(118) = StringTable5.GetResourceId(460032)
                entries(20) = StringTable5.GetResourceId(491869)
                entries(21) = StringTable5.GetResourceId(555127)
                entries(22) = StringTable5.GetResourceId(786008)
                entries(13) = StringTable5.GetResourceId(476697)
                entries(296) = StringTable5.GetResourceId(444190)

                entries(297) = StringTable5.GetResourceId(452971)
                entries(298) = StringTable5.GetResourceId(565316)
                entries(300) = StringTable5.GetResourceId(565395)
                entries(301) = StringTable5.GetResourceId(565492)
                entries(15) = StringTable5.GetResourceId(444752)
                entries(27) = StringTable5.GetResourceId(444853)
                entries(23) = StringTable5.GetResourceId(786115)
                entries(24) = StringTable5.GetResourceId(786238)
                entries(26) = StringTable5.GetResourceId(445180)
                entries(16) = StringTable5.GetResourceId(445297)
                entries(17) = StringTable5.GetResourceId(445366)
                entries(25) = StringTable5.GetResourceId(445445)
                ' Slots 150 through 157 each use arguments unique to this branch. They are listed
                ' out of order, which has no effect because each index is written once.
                entries(154) = StringTable5.GetResourceId(786345)
                entries(153) = StringTable5.GetResourceId(786448)
                entries(155) = StringTable5.GetResourceId(786551)
                entries(156) = StringTable5.GetResourceId(786640)
                entries(157) = StringTable5.GetResourceId(786725)
                entries(150) = StringTable5.GetResourceId(786816)
                entries(151) = StringTable5.GetResourceId(786905)
                entries(152) = StringTable5.GetResourceId(786998)
                ' Slot 123 is filled in this table and, within the shared branch, only for id 230.
                ' The other tables leave it Nothing.
                entries(123) = StringTable5.GetResourceId(787091)
                ' The shared trio for 290, 18 and 19 closes this branch. After this, control
                ' leaves the Select without touching the outputs again.
                entries(290) = StringTable5.GetResourceId(485027)
                entries(18) = StringTable5.GetResourceId(485144)
                entries(19) = StringTable5.GetResourceId(620687)

        End Select

    End Sub

End Module
End Namespace
