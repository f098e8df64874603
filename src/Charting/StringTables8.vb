' Fills a caption, an upper bound and a sparse, index-addressed array of label strings for one
' numeric procedure id, fetching every string through StringTable5.GetResourceId. LoadStrings is
' the single entry point, and it returns all results through ByRef parameters. Ids are handled
' either singly (160, 161, 162, 163) or in four-id groups (36-39, 189 with 211-213, 190 with
' 214-216). Each group branch first writes the slots that vary by id in a nested Select Case, then
' writes a common block shared by the whole group. An id matching no branch leaves every output as
' the caller supplied it.
Namespace Charting
''' <summary>
''' Declares no fields, so a call's outputs depend only on procedureId and on what GetResourceId
''' returns for each number; nothing carries over from an earlier call.
''' </summary>
Module StringTables8
    ''' <summary>
    ''' procedureId is read but never assigned, so the caller's variable is unchanged. caption and
    ''' lastIndex are overwritten only when the id is matched. labels receives a new array: ReDim
    ''' without Preserve drops whatever the caller's array held, and every slot a branch does not
    ''' write stays Nothing, including slot 0, which no branch writes. Callers should test each slot
    ''' for Nothing and loop from 0 to lastIndex, which equals UBound(labels) after every matched
    ''' call.
    ''' </summary>
    Public Sub LoadStrings(ByRef procedureId As Integer, ByRef caption As String, ByRef lastIndex As Integer, ByRef labels As String())
        ' id is a local copy used by the outer Select, while the nested Selects read procedureId
        ' directly; both hold the same value because neither is changed during the call.
        Dim id As Integer = procedureId

        ' There is no Case Else, so an unmatched id such as 0 or 200 assigns nothing. A caller
        ' that reuses the same variables across calls then still sees the previous id's caption,
        ' bound and array.
        Select Case id

            ' Id 160 yields 40 slots (0 to 39). Slots 2-7, 18-24, 28 and 33-39 are written, while
            ' 0, 1, 8-17, 25-27 and 29-32 stay Nothing.
            Case 160
                ' Ids 160 and 162 share this caption resource (711690); every other branch uses
                ' 457693.
                caption = StringTable5.GetResourceId(711690)
                ' lastIndex is set first and then used as the ReDim bound, so the reported bound
                ' and the real array size cannot disagree. Editing this one number changes both.
                lastIndex = 39
                ' Replaces the caller's array through the ByRef parameter, so from here on the
                ' caller sees only the slots written below.
                ReDim labels(lastIndex)

                ' Each line writes a fixed slot, so the textual order of different slots does not
                ' matter. Where a branch writes the same slot more than once, only the last value
                ' survives.
                labels(5) = StringTable5.GetResourceId(711743)
                labels(4) = StringTable5.GetResourceId(712037)
                labels(2) = StringTable5.GetResourceId(712213)
                labels(3) = StringTable5.GetResourceId(712385)
                labels(18) = StringTable5.GetResourceId(712557)
                labels(38) = StringTable5.GetResourceId(712687)
                labels(39) = StringTable5.GetResourceId(712776)
                labels(6) = StringTable5.GetResourceId(712867)
                labels(7) = StringTable5.GetResourceId(713127)
                labels(19) = StringTable5.GetResourceId(442331)
                labels(37) = StringTable5.GetResourceId(459480)
                labels(19) = StringTable5.GetResourceId(713216)
                labels(37) = StringTable5.GetResourceId(491586)
                ' Slots 20-24, 28 and 33-36 from here to the end of the branch receive exactly the
                ' resource ids that id 162 writes to them, so a change meant for both ids must be
                ' made in both branches.
                labels(21) = StringTable5.GetResourceId(713388)
                labels(33) = StringTable5.GetResourceId(713483)
                labels(22) = StringTable5.GetResourceId(713568)
                labels(28) = StringTable5.GetResourceId(713655)
                labels(23) = StringTable5.GetResourceId(713770)
                labels(20) = StringTable5.GetResourceId(713839)
                labels(24) = StringTable5.GetResourceId(713969)
                labels(34) = StringTable5.GetResourceId(468194)
                labels(35) = StringTable5.GetResourceId(714050)
                labels(36) = StringTable5.GetResourceId(714145)

            ' Id 162 yields 47 slots (0 to 46). Slots 1-14, 18-24, 28 and 33-46 are written,
            ' leaving 0, 15-17, 25-27 and 29-32 as Nothing.
            Case 162
                caption = StringTable5.GetResourceId(711690)
                ' The bound 46 equals the highest slot written here, so the last element is always
                ' filled for this id.
                lastIndex = 46
                ReDim labels(lastIndex)

                labels(1) = StringTable5.GetResourceId(714232)
                labels(5) = StringTable5.GetResourceId(714339)
                labels(4) = StringTable5.GetResourceId(714446)
                labels(2) = StringTable5.GetResourceId(714533)
                labels(3) = StringTable5.GetResourceId(714626)
                labels(18) = StringTable5.GetResourceId(714721)
                labels(6) = StringTable5.GetResourceId(714851)
                labels(7) = StringTable5.GetResourceId(714930)
                labels(8) = StringTable5.GetResourceId(715017)
                labels(9) = StringTable5.GetResourceId(715096)
                labels(10) = StringTable5.GetResourceId(715173)
                labels(11) = StringTable5.GetResourceId(715250)
                labels(12) = StringTable5.GetResourceId(715331)
                labels(13) = StringTable5.GetResourceId(715408)
                labels(14) = StringTable5.GetResourceId(715489)
                labels(40) = StringTable5.GetResourceId(715566)
                labels(38) = StringTable5.GetResourceId(458964)
                labels(39) = StringTable5.GetResourceId(715647)
                labels(41) = StringTable5.GetResourceId(715738)
                labels(42) = StringTable5.GetResourceId(715841)
                labels(43) = StringTable5.GetResourceId(715958)
                labels(44) = StringTable5.GetResourceId(716067)
                labels(45) = StringTable5.GetResourceId(716192)
                labels(46) = StringTable5.GetResourceId(716319)
                ' Resources 442331 and 459480 land in slots 19 and 37 here, but ids 161 and 163
                ' put the same two resources in slots 45 and 295, so one string can sit at
                ' different indexes depending on the id.
                labels(19) = StringTable5.GetResourceId(442331)
                labels(37) = StringTable5.GetResourceId(459480)
                ' From here to the end of the branch, each slot repeats id 160's resource one for
                ' one.
                labels(21) = StringTable5.GetResourceId(713388)
                labels(33) = StringTable5.GetResourceId(713483)
                labels(22) = StringTable5.GetResourceId(713568)
                labels(28) = StringTable5.GetResourceId(713655)
                labels(23) = StringTable5.GetResourceId(713770)
                labels(20) = StringTable5.GetResourceId(713839)
                labels(24) = StringTable5.GetResourceId(713969)
                labels(34) = StringTable5.GetResourceId(468194)
                labels(35) = StringTable5.GetResourceId(714050)
                labels(36) = StringTable5.GetResourceId(714145)

            ' Id 161 yields 307 slots (0 to 306), of which 55 are written. Large runs such as 0,
            ' 14, 29-44, 48-149, 157, 299, 302 and 305 stay Nothing.
            Case 161
                ' Caption 457693 is shared by ids 161 and 163 and by all three grouped branches.
                caption = StringTable5.GetResourceId(457693)
                ' The bound 306 matches the highest written slot, 306, which is set a few rows
                ' below.
                lastIndex = 306
                ReDim labels(lastIndex)

                labels(1) = StringTable5.GetResourceId(716444)
                labels(9) = StringTable5.GetResourceId(716574)
                labels(8) = StringTable5.GetResourceId(716726)
                labels(7) = StringTable5.GetResourceId(716858)
                labels(5) = StringTable5.GetResourceId(716990)
                labels(2) = StringTable5.GetResourceId(717111)
                labels(4) = StringTable5.GetResourceId(717228)
                labels(3) = StringTable5.GetResourceId(717366)
                labels(10) = StringTable5.GetResourceId(661095)
                labels(6) = StringTable5.GetResourceId(717500)
                ' Slots 290-306 form a high block. Here 291-298, 300, 301, 303, 304 and 306 are
                ' written, so 299, 302 and 305 are left empty.
                labels(291) = StringTable5.GetResourceId(421752)
                labels(292) = StringTable5.GetResourceId(564399)
                labels(293) = StringTable5.GetResourceId(564488)
                labels(294) = StringTable5.GetResourceId(612464)
                labels(306) = StringTable5.GetResourceId(717617)
                labels(303) = StringTable5.GetResourceId(717710)
                labels(304) = StringTable5.GetResourceId(564868)
                ' Many rows from here on reuse the resource id that id 163 writes to the same
                ' slot. For example, slot 45 gets 442331 and slot 295 gets 459480 in both
                ' branches.
                labels(45) = StringTable5.GetResourceId(442331)
                labels(295) = StringTable5.GetResourceId(459480)
                labels(11) = StringTable5.GetResourceId(459581)
                ' Slot 161 receives 459674 here, while id 163 places that same resource in slot
                ' 165. The two branches can therefore differ in index, not only in value.
                labels(161) = StringTable5.GetResourceId(459674)
                labels(47) = StringTable5.GetResourceId(459759)
                labels(28) = StringTable5.GetResourceId(459848)
                labels(46) = StringTable5.GetResourceId(459963)
                labels(12) = StringTable5.GetResourceId(460032)
                labels(20) = StringTable5.GetResourceId(669342)
                labels(21) = StringTable5.GetResourceId(555127)
                labels(22) = StringTable5.GetResourceId(717866)
                labels(160) = StringTable5.GetResourceId(717967)
                labels(13) = StringTable5.GetResourceId(492322)
                labels(296) = StringTable5.GetResourceId(444190)
                labels(297) = StringTable5.GetResourceId(452971)
                labels(298) = StringTable5.GetResourceId(565316)
                labels(300) = StringTable5.GetResourceId(565395)
                labels(301) = StringTable5.GetResourceId(622939)
                labels(15) = StringTable5.GetResourceId(444752)
                labels(27) = StringTable5.GetResourceId(444853)
                labels(23) = StringTable5.GetResourceId(718068)
                labels(24) = StringTable5.GetResourceId(718189)
                labels(26) = StringTable5.GetResourceId(445180)
                labels(16) = StringTable5.GetResourceId(445297)
                labels(17) = StringTable5.GetResourceId(445366)
                labels(25) = StringTable5.GetResourceId(445445)
                ' Slots 150-159 are written out of order. Id 161 fills 150-156, 158 and 159 but
                ' not 157, which only id 163 fills among the single-id branches.
                labels(150) = StringTable5.GetResourceId(718294)
                labels(155) = StringTable5.GetResourceId(477202)
                labels(159) = StringTable5.GetResourceId(718403)
                labels(153) = StringTable5.GetResourceId(670102)
                labels(154) = StringTable5.GetResourceId(718508)
                labels(158) = StringTable5.GetResourceId(607206)
                labels(151) = StringTable5.GetResourceId(718599)
                labels(156) = StringTable5.GetResourceId(718698)
                labels(152) = StringTable5.GetResourceId(718809)
                ' Slots 290 and 18 get 485027 and 485144 in every large branch. Slot 19 gets
                ' 620687 for ids 161 and 163 but 485231 in the grouped branches.
                labels(290) = StringTable5.GetResourceId(485027)
                labels(18) = StringTable5.GetResourceId(485144)
                labels(19) = StringTable5.GetResourceId(620687)

            ' Id 163 keeps id 161's caption and bound and writes every slot id 161 writes. It also
            ' fills 142-144, 157, 162-165 and 305, so code that handles both ids can rely on 161's
            ' slot set being present.
            Case 163
                caption = StringTable5.GetResourceId(457693)
                lastIndex = 306
                ReDim labels(lastIndex)

                labels(1) = StringTable5.GetResourceId(718914)
                labels(9) = StringTable5.GetResourceId(719048)
                labels(8) = StringTable5.GetResourceId(719200)
                labels(7) = StringTable5.GetResourceId(719332)
                labels(5) = StringTable5.GetResourceId(719462)
                labels(2) = StringTable5.GetResourceId(719604)
                ' Slots 142-144 and 162-165 appear only for this id among the single-id branches;
                ' id 161 leaves them Nothing.
                labels(142) = StringTable5.GetResourceId(719764)
                labels(163) = StringTable5.GetResourceId(719889)
                labels(4) = StringTable5.GetResourceId(719972)
                labels(10) = StringTable5.GetResourceId(720110)
                labels(3) = StringTable5.GetResourceId(720356)
                labels(143) = StringTable5.GetResourceId(720451)
                labels(161) = StringTable5.GetResourceId(720546)
                labels(164) = StringTable5.GetResourceId(720645)
                labels(144) = StringTable5.GetResourceId(720744)
                labels(162) = StringTable5.GetResourceId(720853)
                labels(6) = StringTable5.GetResourceId(720958)
                ' Slot 291 gets 421752 for both ids 161 and 163, but slots 292-294 differ between
                ' the two ids.
                labels(291) = StringTable5.GetResourceId(421752)
                labels(292) = StringTable5.GetResourceId(672527)
                labels(293) = StringTable5.GetResourceId(672616)
                labels(294) = StringTable5.GetResourceId(721077)
                ' Slot 305 is written only here and nowhere else in the module, so every other id
                ' leaves it Nothing.
                labels(305) = StringTable5.GetResourceId(721168)
                labels(306) = StringTable5.GetResourceId(721265)
                labels(303) = StringTable5.GetResourceId(721401)
                labels(304) = StringTable5.GetResourceId(721557)
                labels(45) = StringTable5.GetResourceId(442331)
                labels(295) = StringTable5.GetResourceId(459480)
                labels(11) = StringTable5.GetResourceId(459581)
                labels(165) = StringTable5.GetResourceId(459674)
                labels(47) = StringTable5.GetResourceId(459759)
                labels(28) = StringTable5.GetResourceId(459848)
                labels(46) = StringTable5.GetResourceId(459963)
                labels(12) = StringTable5.GetResourceId(460032)
                labels(20) = StringTable5.GetResourceId(669342)
                labels(21) = StringTable5.GetResourceId(555127)
                labels(160) = StringTable5.GetResourceId(721634)
                labels(22) = StringTable5.GetResourceId(721719)
                labels(13) = StringTable5.GetResourceId(492322)
                ' Slots 296-298, 300, 301 and the following 15, 27, 26, 16, 17 and 25 reuse id
                ' 161's resource ids exactly.
                labels(296) = StringTable5.GetResourceId(444190)
                labels(297) = StringTable5.GetResourceId(452971)
                labels(298) = StringTable5.GetResourceId(565316)
                labels(300) = StringTable5.GetResourceId(565395)
                labels(301) = StringTable5.GetResourceId(622939)
                labels(15) = StringTable5.GetResourceId(444752)
                labels(27) = StringTable5.GetResourceId(444853)
                labels(23) = StringTable5.GetResourceId(721832)
                labels(24) = StringTable5.GetResourceId(721953)
                labels(26) = StringTable5.GetResourceId(445180)
                labels(16) = StringTable5.GetResourceId(445297)
                labels(17) = StringTable5.GetResourceId(445366)
                labels(25) = StringTable5.GetResourceId(445445)
                labels(150) = StringTable5.GetResourceId(722058)
                labels(155) = StringTable5.GetResourceId(477202)
                labels(153) = StringTable5.GetResourceId(477309)
                labels(154) = StringTable5.GetResourceId(477404)
                labels(158) = StringTable5.GetResourceId(556445)
                labels(152) = StringTable5.GetResourceId(722173)
                labels(151) = StringTable5.GetResourceId(722270)
                labels(159) = StringTable5.GetResourceId(722381)
                labels(157) = StringTable5.GetResourceId(722494)
                labels(156) = StringTable5.GetResourceId(722609)
                labels(290) = StringTable5.GetResourceId(485027)
                labels(18) = StringTable5.GetResourceId(485144)
                labels(19) = StringTable5.GetResourceId(620687)

            ' Ids 190, 214, 215 and 216 share the caption and a 303-slot array (0 to 302). The
            ' nested Select writes the per-id slots, and the common block after it writes the
            ' rest. For id 214 that gives 12 per-id plus 48 common writes, 60 filled slots in all.
            Case 190, 214, 215, 216
                caption = StringTable5.GetResourceId(457693)
                ' The bound 302 is one below the 303 used by the 189 and 36 groups, and slot 302
                ' is the highest slot written here.
                lastIndex = 302
                ReDim labels(lastIndex)

                ' Selects the per-id rows by procedureId. This block runs before the common block,
                ' but the two write disjoint slots, so swapping them would not change any value.
                Select Case procedureId
                    ' Id 190 alone in this group writes slots 3, 7 and 180. Ids 214-216 instead
                    ' write one slot from 176-178 and one from 170-172, picked by id (214 uses
                    ' 176/170, 215 uses 177/171, 216 uses 178/172).
                    Case 190
                        ' Slot 1 gets 722720 for all four ids of this group.
                        labels(1) = StringTable5.GetResourceId(722720)
                        labels(7) = StringTable5.GetResourceId(722845)
                        labels(180) = StringTable5.GetResourceId(722979)
                        labels(3) = StringTable5.GetResourceId(723113)
                        labels(2) = StringTable5.GetResourceId(723234)
                        labels(5) = StringTable5.GetResourceId(723359)
                        ' Slot 294 is 647702 for every id here. The 189 and 36 groups write the
                        ' same resource to 294 in their common blocks instead.
                        labels(294) = StringTable5.GetResourceId(647702)
                        labels(302) = StringTable5.GetResourceId(723450)
                        labels(23) = StringTable5.GetResourceId(723527)
                        labels(24) = StringTable5.GetResourceId(723650)
                        labels(151) = StringTable5.GetResourceId(723757)
                        labels(152) = StringTable5.GetResourceId(723840)
                        ' Slot 181 is 723923 for ids 190, 214 and 215, while id 216 uses 726225.
                        labels(181) = StringTable5.GetResourceId(723923)

                    ' Ids 214, 215 and 216 share slots 2, 5 and 302 (724255, 724380, 724471). They
                    ' differ in 23, 24, 151, 152 and in the 170s and 176-178 slots.
                    Case 214
                        labels(1) = StringTable5.GetResourceId(722720)
                        labels(176) = StringTable5.GetResourceId(724006)
                        labels(170) = StringTable5.GetResourceId(724138)
                        labels(2) = StringTable5.GetResourceId(724255)
                        labels(5) = StringTable5.GetResourceId(724380)
                        labels(294) = StringTable5.GetResourceId(647702)
                        labels(302) = StringTable5.GetResourceId(724471)
                        ' This 23/24 pair (724548, 724671) is also used by ids 211 and 37.
                        labels(23) = StringTable5.GetResourceId(724548)
                        labels(24) = StringTable5.GetResourceId(724671)
                        labels(151) = StringTable5.GetResourceId(724778)
                        labels(152) = StringTable5.GetResourceId(724863)
                        labels(181) = StringTable5.GetResourceId(723923)

                    Case 215
                        labels(1) = StringTable5.GetResourceId(722720)
                        labels(177) = StringTable5.GetResourceId(724948)
                        labels(171) = StringTable5.GetResourceId(725069)
                        labels(2) = StringTable5.GetResourceId(724255)
                        labels(5) = StringTable5.GetResourceId(724380)
                        labels(294) = StringTable5.GetResourceId(647702)
                        labels(302) = StringTable5.GetResourceId(724471)
                        ' This 23/24 pair (725176, 725299) is also id 212's.
                        labels(23) = StringTable5.GetResourceId(725176)
                        labels(24) = StringTable5.GetResourceId(725299)
                        labels(151) = StringTable5.GetResourceId(725406)
                        labels(152) = StringTable5.GetResourceId(725491)
                        labels(181) = StringTable5.GetResourceId(723923)

                    ' Reached only by id 216, because the outer Case admits just the four listed
                    ' values.
                    Case Else
                        labels(1) = StringTable5.GetResourceId(722720)
                        labels(178) = StringTable5.GetResourceId(725576)
                        labels(172) = StringTable5.GetResourceId(725708)
                        labels(2) = StringTable5.GetResourceId(724255)
                        labels(5) = StringTable5.GetResourceId(724380)
                        labels(294) = StringTable5.GetResourceId(647702)
                        labels(302) = StringTable5.GetResourceId(724471)
                        ' This 23/24 pair (725825, 725948) reappears as id 213's slots 23 and 24.
                        labels(23) = StringTable5.GetResourceId(725825)
                        labels(24) = StringTable5.GetResourceId(725948)
                        labels(151) = StringTable5.GetResourceId(726055)
                        labels(152) = StringTable5.GetResourceId(726140)
                        labels(181) = StringTable5.GetResourceId(726225)
                End Select

                ' Common block for the whole group. Slots 9, 8 and 6 hold resources found only in
                ' this group, while most other slots here (for example 291 = 598110, 45 = 626135)
                ' match the common blocks of the 189 and 36 groups.
                labels(9) = StringTable5.GetResourceId(726320)
                labels(8) = StringTable5.GetResourceId(726472)
                labels(6) = StringTable5.GetResourceId(726602)
                labels(291) = StringTable5.GetResourceId(598110)
                labels(292) = StringTable5.GetResourceId(726748)
                labels(293) = StringTable5.GetResourceId(726837)
                labels(45) = StringTable5.GetResourceId(626135)
                labels(295) = StringTable5.GetResourceId(459480)
                labels(11) = StringTable5.GetResourceId(491774)
                labels(167) = StringTable5.GetResourceId(694196)
                labels(183) = StringTable5.GetResourceId(613186)
                labels(47) = StringTable5.GetResourceId(613273)
                labels(28) = StringTable5.GetResourceId(472247)
                labels(46) = StringTable5.GetResourceId(472362)
                labels(12) = StringTable5.GetResourceId(472431)
                labels(10) = StringTable5.GetResourceId(694299)
                labels(20) = StringTable5.GetResourceId(726928)
                labels(22) = StringTable5.GetResourceId(727058)
                labels(21) = StringTable5.GetResourceId(727188)
                labels(13) = StringTable5.GetResourceId(727299)
                labels(296) = StringTable5.GetResourceId(473034)
                labels(297) = StringTable5.GetResourceId(473127)
                labels(298) = StringTable5.GetResourceId(473224)
                labels(300) = StringTable5.GetResourceId(727382)
                labels(301) = StringTable5.GetResourceId(656170)
                labels(15) = StringTable5.GetResourceId(444752)
                labels(27) = StringTable5.GetResourceId(444853)
                labels(26) = StringTable5.GetResourceId(492860)
                labels(52) = StringTable5.GetResourceId(483963)
                labels(16) = StringTable5.GetResourceId(484032)
                labels(17) = StringTable5.GetResourceId(484107)
                labels(25) = StringTable5.GetResourceId(484186)
                labels(53) = StringTable5.GetResourceId(484275)
                labels(54) = StringTable5.GetResourceId(484366)
                labels(55) = StringTable5.GetResourceId(484447)
                labels(290) = StringTable5.GetResourceId(485027)
                labels(18) = StringTable5.GetResourceId(485144)
                labels(19) = StringTable5.GetResourceId(485231)
                ' Unlike the 189 and 36 groups, this group writes 150, 153-156 and 162-166 in its
                ' common block, so those slots are identical for all four ids.
                labels(153) = StringTable5.GetResourceId(727479)
                labels(154) = StringTable5.GetResourceId(727578)
                labels(155) = StringTable5.GetResourceId(727673)
                labels(156) = StringTable5.GetResourceId(727764)
                labels(150) = StringTable5.GetResourceId(727859)
                labels(162) = StringTable5.GetResourceId(727966)
                labels(163) = StringTable5.GetResourceId(728081)
                labels(164) = StringTable5.GetResourceId(728200)
                labels(165) = StringTable5.GetResourceId(728311)
                labels(166) = StringTable5.GetResourceId(728436)

            ' Ids 189, 211, 212 and 213 share the caption and a 304-slot array (0 to 303). No row
            ' writes slot 303, so it is always Nothing for these ids.
            Case 189, 211, 212, 213
                caption = StringTable5.GetResourceId(457693)
                lastIndex = 303
                ReDim labels(lastIndex)

                ' Per-id rows. Here slots 150, 153-156 and 162-166 sit inside the nested Select,
                ' yet 150 and 162-166 get identical resources for all four ids, and 153-156 are
                ' identical across 211-213.
                Select Case procedureId
                    ' Id 189 writes slots 3 and 180 and leaves 2 and 181 empty. Ids 211-213 do the
                    ' reverse: they write 2 and 181 and leave 3 and 180 empty. Id 189 ends with 21
                    ' per-id plus 39 common writes, 60 slots.
                    Case 189
                        labels(1) = StringTable5.GetResourceId(728537)
                        labels(180) = StringTable5.GetResourceId(728675)
                        labels(3) = StringTable5.GetResourceId(728811)
                        labels(23) = StringTable5.GetResourceId(728930)
                        labels(24) = StringTable5.GetResourceId(729051)
                        labels(7) = StringTable5.GetResourceId(729156)
                        labels(5) = StringTable5.GetResourceId(729271)
                        labels(161) = StringTable5.GetResourceId(729403)
                        labels(302) = StringTable5.GetResourceId(729528)
                        labels(151) = StringTable5.GetResourceId(729605)
                        labels(152) = StringTable5.GetResourceId(729688)
                        ' These four resources (652629 to 652914) for slots 153-156 are also id
                        ' 36's.
                        labels(153) = StringTable5.GetResourceId(652629)
                        labels(154) = StringTable5.GetResourceId(652728)
                        labels(155) = StringTable5.GetResourceId(652823)
                        labels(156) = StringTable5.GetResourceId(652914)
                        labels(150) = StringTable5.GetResourceId(729771)
                        labels(162) = StringTable5.GetResourceId(729878)
                        labels(163) = StringTable5.GetResourceId(729993)
                        labels(164) = StringTable5.GetResourceId(730112)
                        labels(165) = StringTable5.GetResourceId(730223)
                        labels(166) = StringTable5.GetResourceId(730348)

                    ' Id 211 shares slots 23, 24 and 302 with id 214, and slots 151, 152 and 181
                    ' with id 37. It gets 23 per-id writes, 62 filled slots in all.
                    Case 211
                        labels(1) = StringTable5.GetResourceId(730449)
                        labels(2) = StringTable5.GetResourceId(730591)
                        labels(176) = StringTable5.GetResourceId(730714)
                        labels(170) = StringTable5.GetResourceId(730864)
                        labels(23) = StringTable5.GetResourceId(724548)
                        labels(24) = StringTable5.GetResourceId(724671)
                        labels(7) = StringTable5.GetResourceId(730979)
                        ' Slots 5 and 161 (731094, 731226) are the same for ids 211, 212 and 213.
                        labels(5) = StringTable5.GetResourceId(731094)
                        labels(161) = StringTable5.GetResourceId(731226)
                        labels(302) = StringTable5.GetResourceId(724471)
                        labels(151) = StringTable5.GetResourceId(731351)
                        labels(152) = StringTable5.GetResourceId(731436)
                        labels(181) = StringTable5.GetResourceId(731521)
                        labels(153) = StringTable5.GetResourceId(731604)
                        labels(154) = StringTable5.GetResourceId(731703)
                        labels(155) = StringTable5.GetResourceId(731798)
                        labels(156) = StringTable5.GetResourceId(731889)
                        labels(150) = StringTable5.GetResourceId(729771)
                        labels(162) = StringTable5.GetResourceId(729878)
                        labels(163) = StringTable5.GetResourceId(729993)
                        labels(164) = StringTable5.GetResourceId(730112)
                        labels(165) = StringTable5.GetResourceId(730223)
                        labels(166) = StringTable5.GetResourceId(730348)

                    ' Id 212 differs from id 211 in slots 1, 2, 7, 23, 24, 151 and 152, and in
                    ' using 177/171 instead of 176/170. Slots 5, 161, 302, 181 and 150-166 are
                    ' identical.
                    Case 212
                        labels(1) = StringTable5.GetResourceId(731984)
                        labels(2) = StringTable5.GetResourceId(732126)
                        labels(177) = StringTable5.GetResourceId(732249)
                        labels(171) = StringTable5.GetResourceId(732383)
                        labels(23) = StringTable5.GetResourceId(725176)
                        labels(24) = StringTable5.GetResourceId(725299)
                        labels(7) = StringTable5.GetResourceId(732488)
                        labels(5) = StringTable5.GetResourceId(731094)
                        labels(161) = StringTable5.GetResourceId(731226)
                        labels(302) = StringTable5.GetResourceId(724471)
                        labels(151) = StringTable5.GetResourceId(732603)
                        labels(152) = StringTable5.GetResourceId(732688)
                        labels(181) = StringTable5.GetResourceId(731521)
                        labels(153) = StringTable5.GetResourceId(731604)
                        labels(154) = StringTable5.GetResourceId(731703)
                        labels(155) = StringTable5.GetResourceId(731798)
                        labels(156) = StringTable5.GetResourceId(731889)
                        labels(150) = StringTable5.GetResourceId(729771)
                        labels(162) = StringTable5.GetResourceId(729878)
                        labels(163) = StringTable5.GetResourceId(729993)
                        labels(164) = StringTable5.GetResourceId(730112)
                        labels(165) = StringTable5.GetResourceId(730223)
                        labels(166) = StringTable5.GetResourceId(730348)

                    ' Id 213 differs from ids 211 and 212 in slot 181 (733582 instead of 731521),
                    ' a value id 39 also uses.
                    Case 213
                        labels(1) = StringTable5.GetResourceId(732773)
                        labels(2) = StringTable5.GetResourceId(732915)
                        labels(178) = StringTable5.GetResourceId(733038)
                        labels(172) = StringTable5.GetResourceId(733182)
                        labels(23) = StringTable5.GetResourceId(725825)
                        labels(24) = StringTable5.GetResourceId(725948)
                        labels(7) = StringTable5.GetResourceId(733297)
                        labels(5) = StringTable5.GetResourceId(731094)
                        labels(161) = StringTable5.GetResourceId(731226)
                        labels(302) = StringTable5.GetResourceId(724471)
                        labels(151) = StringTable5.GetResourceId(733412)
                        labels(152) = StringTable5.GetResourceId(733497)
                        labels(181) = StringTable5.GetResourceId(733582)
                        labels(153) = StringTable5.GetResourceId(731604)
                        labels(154) = StringTable5.GetResourceId(731703)
                        labels(155) = StringTable5.GetResourceId(731798)
                        labels(156) = StringTable5.GetResourceId(731889)
                        labels(150) = StringTable5.GetResourceId(729771)
                        labels(162) = StringTable5.GetResourceId(729878)
                        labels(163) = StringTable5.GetResourceId(729993)
                        labels(164) = StringTable5.GetResourceId(730112)
                        labels(165) = StringTable5.GetResourceId(730223)
                        labels(166) = StringTable5.GetResourceId(730348)

                End Select

                ' Common block for 189 and 211-213, written after the per-id rows. It touches none
                ' of their slots, so the order of the two blocks does not affect the outcome.
                labels(9) = StringTable5.GetResourceId(641638)
                labels(8) = StringTable5.GetResourceId(733677)
                labels(6) = StringTable5.GetResourceId(733807)
                labels(291) = StringTable5.GetResourceId(598110)
                labels(292) = StringTable5.GetResourceId(726748)
                labels(293) = StringTable5.GetResourceId(726837)
                ' Slot 294 is set here once for the whole group, whereas the 190 group sets it
                ' inside each per-id case.
                labels(294) = StringTable5.GetResourceId(647702)
                labels(45) = StringTable5.GetResourceId(626135)
                labels(295) = StringTable5.GetResourceId(459480)
                labels(11) = StringTable5.GetResourceId(491774)
                labels(167) = StringTable5.GetResourceId(694196)
                labels(183) = StringTable5.GetResourceId(613186)
                labels(47) = StringTable5.GetResourceId(613273)
                labels(28) = StringTable5.GetResourceId(472247)
                labels(46) = StringTable5.GetResourceId(472362)
                labels(12) = StringTable5.GetResourceId(472431)
                labels(10) = StringTable5.GetResourceId(694299)
                labels(20) = StringTable5.GetResourceId(726928)
                labels(22) = StringTable5.GetResourceId(727058)
                labels(21) = StringTable5.GetResourceId(727188)
                labels(13) = StringTable5.GetResourceId(727299)
                labels(296) = StringTable5.GetResourceId(473034)
                labels(297) = StringTable5.GetResourceId(473127)
                labels(298) = StringTable5.GetResourceId(473224)
                labels(300) = StringTable5.GetResourceId(727382)
                labels(301) = StringTable5.GetResourceId(656170)
                labels(15) = StringTable5.GetResourceId(444752)
                labels(27) = StringTable5.GetResourceId(444853)
                labels(26) = StringTable5.GetResourceId(492860)
                labels(52) = StringTable5.GetResourceId(483963)
                labels(16) = StringTable5.GetResourceId(484032)
                labels(17) = StringTable5.GetResourceId(484107)
                labels(25) = StringTable5.GetResourceId(484186)
                labels(53) = StringTable5.GetResourceId(484275)
                labels(54) = StringTable5.GetResourceId(484366)
                labels(55) = StringTable5.GetResourceId(484447)
                labels(290) = StringTable5.GetResourceId(485027)
                labels(18) = StringTable5.GetResourceId(485144)
                labels(19) = StringTable5.GetResourceId(485231)

            ' Ids 36-39 repeat the 189 group's layout: the same caption, the same bound 303 and
            ' the same set of per-id slots, with 303 never written.
            Case 36, 37, 38, 39
                caption = StringTable5.GetResourceId(457693)
                lastIndex = 303
                ReDim labels(lastIndex)

                Select Case procedureId
                    ' Id 36 differs from id 189 only in slots 1, 3, 5, 7, 23, 24, 161 and 180.
                    ' Slots 150-156, 162-166 and 302 reuse id 189's resources.
                    Case 36
                        labels(1) = StringTable5.GetResourceId(733953)
                        labels(180) = StringTable5.GetResourceId(734091)
                        labels(3) = StringTable5.GetResourceId(734218)
                        labels(23) = StringTable5.GetResourceId(734337)
                        labels(24) = StringTable5.GetResourceId(734458)
                        labels(7) = StringTable5.GetResourceId(734563)
                        labels(5) = StringTable5.GetResourceId(734678)
                        labels(161) = StringTable5.GetResourceId(734810)
                        labels(302) = StringTable5.GetResourceId(729528)
                        labels(151) = StringTable5.GetResourceId(729605)
                        labels(152) = StringTable5.GetResourceId(729688)
                        labels(153) = StringTable5.GetResourceId(652629)
                        labels(154) = StringTable5.GetResourceId(652728)
                        labels(155) = StringTable5.GetResourceId(652823)
                        labels(156) = StringTable5.GetResourceId(652914)
                        labels(150) = StringTable5.GetResourceId(729771)
                        labels(162) = StringTable5.GetResourceId(729878)
                        labels(163) = StringTable5.GetResourceId(729993)
                        labels(164) = StringTable5.GetResourceId(730112)
                        labels(165) = StringTable5.GetResourceId(730223)
                        labels(166) = StringTable5.GetResourceId(730348)

                    ' Id 37 shares slots 23, 24, 151, 152 and 181 with id 211. Its slots 5 and 161
                    ' (735576, 735708) are shared with ids 38 and 39.
                    Case 37
                        labels(1) = StringTable5.GetResourceId(734935)
                        labels(2) = StringTable5.GetResourceId(735077)
                        labels(176) = StringTable5.GetResourceId(735200)
                        labels(170) = StringTable5.GetResourceId(735342)
                        labels(23) = StringTable5.GetResourceId(724548)
                        labels(24) = StringTable5.GetResourceId(724671)
                        labels(7) = StringTable5.GetResourceId(735461)
                        labels(5) = StringTable5.GetResourceId(735576)
                        labels(161) = StringTable5.GetResourceId(735708)
                        labels(302) = StringTable5.GetResourceId(724471)
                        labels(151) = StringTable5.GetResourceId(731351)
                        labels(152) = StringTable5.GetResourceId(731436)
                        labels(181) = StringTable5.GetResourceId(731521)
                        labels(153) = StringTable5.GetResourceId(731604)
                        labels(154) = StringTable5.GetResourceId(731703)
                        labels(155) = StringTable5.GetResourceId(731798)
                        labels(156) = StringTable5.GetResourceId(731889)
                        labels(150) = StringTable5.GetResourceId(729771)
                        labels(162) = StringTable5.GetResourceId(729878)
                        labels(163) = StringTable5.GetResourceId(729993)
                        labels(164) = StringTable5.GetResourceId(730112)
                        labels(165) = StringTable5.GetResourceId(730223)
                        labels(166) = StringTable5.GetResourceId(730348)

                    ' Id 38 takes slots 151 and 152 (732603, 732688) from id 212 but has its own
                    ' 23/24 pair.
                    Case 38
                        labels(1) = StringTable5.GetResourceId(735833)
                        labels(2) = StringTable5.GetResourceId(735975)
                        labels(177) = StringTable5.GetResourceId(736098)
                        labels(171) = StringTable5.GetResourceId(736230)
                        labels(23) = StringTable5.GetResourceId(736339)
                        labels(24) = StringTable5.GetResourceId(736462)
                        labels(7) = StringTable5.GetResourceId(736569)
                        labels(5) = StringTable5.GetResourceId(735576)
                        labels(161) = StringTable5.GetResourceId(735708)
                        labels(302) = StringTable5.GetResourceId(724471)
                        labels(151) = StringTable5.GetResourceId(732603)
                        labels(152) = StringTable5.GetResourceId(732688)
                        labels(181) = StringTable5.GetResourceId(731521)
                        labels(153) = StringTable5.GetResourceId(731604)
                        labels(154) = StringTable5.GetResourceId(731703)
                        labels(155) = StringTable5.GetResourceId(731798)
                        labels(156) = StringTable5.GetResourceId(731889)
                        labels(150) = StringTable5.GetResourceId(729771)
                        labels(162) = StringTable5.GetResourceId(729878)
                        labels(163) = StringTable5.GetResourceId(729993)
                        labels(164) = StringTable5.GetResourceId(730112)
                        labels(165) = StringTable5.GetResourceId(730223)
                        labels(166) = StringTable5.GetResourceId(730348)

                    ' Id 39 takes slots 151, 152 and 181 (733412, 733497, 733582) from id 213 and
                    ' has its own 23/24 pair.
                    Case 39
                        labels(1) = StringTable5.GetResourceId(736684)
                        labels(2) = StringTable5.GetResourceId(736826)
                        labels(178) = StringTable5.GetResourceId(736949)
                        labels(172) = StringTable5.GetResourceId(737091)
                        labels(23) = StringTable5.GetResourceId(737210)
                        labels(24) = StringTable5.GetResourceId(737333)
                        labels(7) = StringTable5.GetResourceId(737440)
                        labels(5) = StringTable5.GetResourceId(735576)
                        labels(161) = StringTable5.GetResourceId(735708)
                        labels(302) = StringTable5.GetResourceId(724471)
                        labels(151) = StringTable5.GetResourceId(733412)
                        labels(152) = StringTable5.GetResourceId(733497)
                        labels(181) = StringTable5.GetResourceId(733582)
                        labels(153) = StringTable5.GetResourceId(731604)
                        labels(154) = StringTable5.GetResourceId(731703)
                        labels(155) = StringTable5.GetResourceId(731798)
                        labels(156) = StringTable5.GetResourceId(731889)
                        labels(150) = StringTable5.GetResourceId(729771)
                        labels(162) = StringTable5.GetResourceId(729878)
                        labels(163) = StringTable5.GetResourceId(729993)
                        labels(164) = StringTable5.GetResourceId(730112)
                        labels(165) = StringTable5.GetResourceId(730223)
                        labels(166) = StringTable5.GetResourceId(730348)

                End Select

                ' Common block for ids 36-39. It matches the 189 group's common block slot for
                ' slot except 9, 8 and 6, so an edit to any other shared slot usually belongs in
                ' both blocks.
                labels(9) = StringTable5.GetResourceId(646885)
                labels(8) = StringTable5.GetResourceId(737555)
                labels(6) = StringTable5.GetResourceId(737685)
                labels(291) = StringTable5.GetResourceId(598110)
                labels(292) = StringTable5.GetResourceId(726748)
                labels(293) = StringTable5.GetResourceId(726837)
                labels(294) = StringTable5.GetResourceId(647702)
                labels(45) = StringTable5.GetResourceId(626135)
                labels(295) = StringTable5.GetResourceId(459480)
                labels(11) = StringTable5.GetResourceId(491774)
                labels(167) = StringTable5.GetResourceId(694196)
                labels(183) = StringTable5.GetResourceId(613186)
                labels(47) = StringTable5.GetResourceId(613273)
                labels(28) = StringTable5.GetResourceId(472247)
                labels(46) = StringTable5.GetResourceId(472362)
                labels(12) = StringTable5.GetResourceId(472431)
                labels(10) = StringTable5.GetResourceId(694299)
                labels(20) = StringTable5.GetResourceId(726928)
                labels(22) = StringTable5.GetResourceId(727058)
                labels(21) = StringTable5.GetResourceId(727188)
                labels(13) = StringTable5.GetResourceId(727299)
                labels(296) = StringTable5.GetResourceId(473034)
                labels(297) = StringTable5.GetResourceId(473127)
                labels(298) = StringTable5.GetResourceId(473224)
                labels(300) = StringTable5.GetResourceId(727382)
                labels(301) = StringTable5.GetResourceId(656170)
                labels(15) = StringTable5.GetResourceId(444752)
                labels(27) = StringTable5.GetResourceId(444853)
                labels(26) = StringTable5.GetResourceId(492860)
                labels(52) = StringTable5.GetResourceId(483963)
                labels(16) = StringTable5.GetResourceId(484032)
                labels(17) = StringTable5.GetResourceId(484107)
                labels(25) = StringTable5.GetResourceId(484186)
                labels(53) = StringTable5.GetResourceId(484275)
                labels(54) = StringTable5.GetResourceId(484366)
                labels(55) = StringTable5.GetResourceId(484447)
                ' Slots 290, 18 and 19 close this branch with the same resources as the other
                ' grouped branches (485027, 485144, 485231).
                labels(290) = StringTable5.GetResourceId(485027)
                labels(18) = StringTable5.GetResourceId(485144)
                labels(19) = StringTable5.GetResourceId(485231)


        End Select


    End Sub
End Module
End Namespace
