' Builds a string table for a numeric code: 46 to 49, 50 to 53 and 54 to 57 each select one of
' three branches, and any other code leaves the outputs untouched. A matched branch sets title and
' upperBound, reallocates items to that bound, then assigns fixed indices from
' StringTable5.GetResourceId with constant arguments. Nested If chains pick per-code values for a
' few indices, and the rest are written alike for the group's four codes. Midway, the array goes
' to ResourceLoader4.FillSecondaryEntries and then FillTertiaryEntries. A later write to an index
' replaces an earlier one, so line order decides the result.
Namespace Charting

    ''' <summary>
    ''' A Module's members are Shared, so FillResourceTable is called without an instance; it reads
    ''' no fields and returns everything through its ByRef parameters.
    ''' </summary>
    Module ResourceTables3

        ''' <summary>
        ''' Only tableId is read; title, upperBound and items are outputs. For a code outside 46 through 57 no branch
        ''' matches, and all three come back exactly as the caller passed them, so items is not
        ''' reallocated. In a matched group, every slot no line assigns stays Nothing, index 0 among
        ''' them.
        ''' </summary>
        Public Sub FillResourceTable(ByRef tableId As Integer, ByRef title As String, ByRef upperBound As Integer, ByRef items() As String)

            ' Or evaluates all four comparisons instead of stopping at the first True; for plain
            ' Integer tests the outcome is the same as OrElse. For example, tableId = 48 makes the
            ' third test True and enters here, while 50 is False on all four and moves to the next
            ' ElseIf.
            If (tableId = 46 Or tableId = 47 Or tableId = 48 Or tableId = 49) Then
                ' All three groups fetch the title with the same argument, so title does not tell
                ' the groups apart; only upperBound and the contents of items do.
                title = StringTable5.GetResourceId(328957)
                ' Assigned before the ReDim because the ReDim reads it, and returned to the caller
                ' through ByRef as the last valid index of the new array, not its length.
                upperBound = 529
                ' ReDim allocates a new array with upper bound upperBound and drops whatever the caller
                ' passed in. With upperBound = 529 the valid indices are 0 through 529, which is 530 slots.
                ' Every index written below must stay at or under upperBound, or the assignment throws
                ' IndexOutOfRangeException. Index 529 is written further down, so upperBound cannot be
                ' lowered.
                ReDim items(upperBound)
                ' Indices 1, 9, 8, 6, 166 and 167 are written the same way for all four codes,
                ' before the per-code branch.
                items(1) = StringTable5.GetResourceId(373245)
                items(9) = StringTable5.GetResourceId(373583)
                items(8) = StringTable5.GetResourceId(373733)
                items(6) = StringTable5.GetResourceId(373820)
                items(166) = StringTable5.GetResourceId(373943)
                items(167) = StringTable5.GetResourceId(374083)
                ' Exactly one of these four branches runs, since tableId is already known to be 46
                ' to 49. Each branch writes indices 3, 7, 10, 161, 163 and 303, and codes 47, 48
                ' and 49 also write 528. Index 161 gets the same argument in every branch.
                If (tableId = 46) Then
                    items(3) = StringTable5.GetResourceId(374200)
                    items(161) = StringTable5.GetResourceId(374346)
                    items(7) = StringTable5.GetResourceId(374482)
                    items(10) = StringTable5.GetResourceId(374634)
                    items(163) = StringTable5.GetResourceId(374727)
                    items(303) = StringTable5.GetResourceId(374828)
                ElseIf (tableId = 47) Then
                    ' Codes 47, 48 and 49 pass identical arguments for indices 7, 10, 163 and 303,
                    ' so among those three codes only indices 3 and 528 differ.
                    items(3) = StringTable5.GetResourceId(374937)
                    items(161) = StringTable5.GetResourceId(374346)
                    ' Index 528 is set here and in the 48 and 49 branches; for code 46 no line of
                    ' this method writes it.
                    items(528) = StringTable5.GetResourceId(375071)
                    items(7) = StringTable5.GetResourceId(375160)
                    items(10) = StringTable5.GetResourceId(375312)
                    items(163) = StringTable5.GetResourceId(375405)
                    items(303) = StringTable5.GetResourceId(375506)
                ElseIf (tableId = 48) Then
                    items(3) = StringTable5.GetResourceId(375615)
                    items(161) = StringTable5.GetResourceId(374346)
                    items(528) = StringTable5.GetResourceId(375738)
                    items(7) = StringTable5.GetResourceId(375160)
                    items(10) = StringTable5.GetResourceId(375312)
                    items(163) = StringTable5.GetResourceId(375405)
                    items(303) = StringTable5.GetResourceId(375506)
                ElseIf (tableId = 49) Then
                    items(3) = StringTable5.GetResourceId(375827)
                    items(161) = StringTable5.GetResourceId(374346)
                    items(528) = StringTable5.GetResourceId(375963)
                    items(7) = StringTable5.GetResourceId(375160)
                    items(10) = StringTable5.GetResourceId(375312)
                    items(163) = StringTable5.GetResourceId(375405)
                    items(303) = StringTable5.GetResourceId(375506)
                End If

                ' From here to the next If, every assignment runs for all four codes in the group,
                ' so changing one of these lines changes the table for 46, 47, 48 and 49 together.
                items(527) = StringTable5.GetResourceId(376086)
                items(291) = StringTable5.GetResourceId(332161)
                items(292) = StringTable5.GetResourceId(347693)
                items(293) = StringTable5.GetResourceId(347782)
                items(294) = StringTable5.GetResourceId(347873)
                items(326) = StringTable5.GetResourceId(343245)
                items(325) = StringTable5.GetResourceId(343543)
                items(332) = StringTable5.GetResourceId(343673)
                items(333) = StringTable5.GetResourceId(343841)
                items(336) = StringTable5.GetResourceId(343914)
                items(328) = StringTable5.GetResourceId(344062)
                items(339) = StringTable5.GetResourceId(344198)
                items(340) = StringTable5.GetResourceId(344364)
                ' The slot holds the looked-up prefix immediately followed by ComposeLongText's
                ' result. The & operator treats a Nothing operand as an empty string, so a Nothing
                ' from either call does not raise an exception here.
                items(349) = StringTable5.GetResourceId(344437) & ResourceLoader4.ComposeLongText()
                items(330) = StringTable5.GetResourceId(334034)
                items(331) = StringTable5.GetResourceId(376216)
                ' The array is handed over after the assignments above. Lines below run after the
                ' call returns, so for any index both touch, the value assigned later in this
                ' method is what the caller receives.
                ResourceLoader4.FillSecondaryEntries(items)
                items(343) = StringTable5.GetResourceId(334580)
                items(345) = StringTable5.GetResourceId(334687)
                items(346) = StringTable5.GetResourceId(334794)
                ' Same concatenation pattern as index 349, with ComposeShortText supplying the
                ' suffix; its prefix argument here differs from the one the other two groups use
                ' for index 432.
                items(432) = StringTable5.GetResourceId(344538) & ResourceLoader4.ComposeShortText()
                items(433) = StringTable5.GetResourceId(344637)
                items(435) = StringTable5.GetResourceId(376510)
                ' Second hand-off of the array. As with FillSecondaryEntries, assignments after
                ' this line are applied last, so they prevail over anything the call places at the
                ' same indices.
                ResourceLoader4.FillTertiaryEntries(items)
                items(431) = StringTable5.GetResourceId(335524)
                items(45) = StringTable5.GetResourceId(335631)
                items(335) = StringTable5.GetResourceId(376784)
                items(525) = StringTable5.GetResourceId(376907)
                items(526) = StringTable5.GetResourceId(377051)
                items(295) = StringTable5.GetResourceId(336058)
                items(521) = StringTable5.GetResourceId(377183)
                ' This is the highest index written for codes 46 to 49, and it equals upperBound. Any entry
                ' added above 529 would need upperBound raised first.
                items(529) = StringTable5.GetResourceId(377315)
                items(11) = StringTable5.GetResourceId(336386)
                items(524) = StringTable5.GetResourceId(336479)
                items(307) = StringTable5.GetResourceId(336574)
                items(178) = StringTable5.GetResourceId(336665)
                items(181) = StringTable5.GetResourceId(336770)
                items(47) = StringTable5.GetResourceId(336857)
                items(112) = StringTable5.GetResourceId(336946)
                items(12) = StringTable5.GetResourceId(337051)
                items(522) = StringTable5.GetResourceId(337128)
                ' Indices 20, 21, 22, 523, 13, 298, 300 and 301 use arguments of this group only;
                ' the 50 to 53 and 54 to 57 groups share another set for the same indices.
                items(20) = StringTable5.GetResourceId(377424)
                items(21) = StringTable5.GetResourceId(377554)
                items(22) = StringTable5.GetResourceId(377665)
                items(523) = StringTable5.GetResourceId(377760)
                items(13) = StringTable5.GetResourceId(377873)
                items(296) = StringTable5.GetResourceId(337745)
                items(297) = StringTable5.GetResourceId(337838)
                items(298) = StringTable5.GetResourceId(377956)
                items(300) = StringTable5.GetResourceId(378035)
                items(301) = StringTable5.GetResourceId(378132)
                items(15) = StringTable5.GetResourceId(338200)
                items(27) = StringTable5.GetResourceId(338301)

                ' The outer test already limits tableId to 46 through 49, so the final Else handles
                ' exactly code 49. A code added to the outer test without its own branch here
                ' would fall into that Else and get code 49's entries.
                If (tableId = 46) Then
                    ' Code 46's pair for indices 23 and 24; each code in this group has its own
                    ' two arguments, and none are shared between codes.
                    items(23) = StringTable5.GetResourceId(378221)
                    items(24) = StringTable5.GetResourceId(378344)
                ElseIf (tableId = 47) Then
                    items(23) = StringTable5.GetResourceId(378451)
                    items(24) = StringTable5.GetResourceId(378574)
                ElseIf (tableId = 48) Then
                    items(23) = StringTable5.GetResourceId(378681)
                    items(24) = StringTable5.GetResourceId(378804)
                Else
                    items(23) = StringTable5.GetResourceId(378911)
                    items(24) = StringTable5.GetResourceId(379034)
                End If

                ' This tail writes the same indices in the same order in all three groups; only
                ' some of the arguments differ.
                items(26) = StringTable5.GetResourceId(338628)
                items(16) = StringTable5.GetResourceId(338745)
                items(17) = StringTable5.GetResourceId(338814)
                items(25) = StringTable5.GetResourceId(338893)
                items(150) = StringTable5.GetResourceId(338982)
                items(156) = StringTable5.GetResourceId(339083)
                items(154) = StringTable5.GetResourceId(339198)
                items(155) = StringTable5.GetResourceId(379141)
                items(157) = StringTable5.GetResourceId(379234)
                items(158) = StringTable5.GetResourceId(379331)
                items(290) = StringTable5.GetResourceId(379450)
                items(18) = StringTable5.GetResourceId(379569)
                items(19) = StringTable5.GetResourceId(379658)
                items(49) = StringTable5.GetResourceId(339962)
                items(50) = StringTable5.GetResourceId(340029)
                items(51) = StringTable5.GetResourceId(340106)
                items(52) = StringTable5.GetResourceId(379816)
                items(53) = StringTable5.GetResourceId(379933)
                items(54) = StringTable5.GetResourceId(380002)
                items(55) = StringTable5.GetResourceId(380081)
                ' Last write for codes 46 to 49; control skips the remaining ElseIf tests and the
                ' Sub returns.
                items(56) = StringTable5.GetResourceId(340547)

            ElseIf (tableId = 50 Or tableId = 51 Or tableId = 52 Or tableId = 53) Then
                title = StringTable5.GetResourceId(328957)
                ' Besides index 532 in the shared block, each code branch below writes 530 and
                ' 531, which also need this bound.
                upperBound = 532
                ' An upper bound of 532 gives indices 0 through 532, which is 533 slots. The
                ' shared block writes index 532, so upperBound must be at least that for these codes.
                ReDim items(upperBound)
                ' Same six indices the first group opens with, but every argument here differs
                ' from those used by both other groups.
                items(1) = StringTable5.GetResourceId(380170)
                items(9) = StringTable5.GetResourceId(380508)
                items(8) = StringTable5.GetResourceId(380658)
                items(6) = StringTable5.GetResourceId(380745)
                items(166) = StringTable5.GetResourceId(380868)
                items(167) = StringTable5.GetResourceId(381008)

                ' Each branch writes 530, 3, 7, 10, 531 and 528, so unlike the first group index
                ' 528 is set for every code, and 161, 163 and 303 move to the shared block below.
                If (tableId = 50) Then
                    items(530) = StringTable5.GetResourceId(381125)
                    items(3) = StringTable5.GetResourceId(381271)
                    items(7) = StringTable5.GetResourceId(381396)
                    items(10) = StringTable5.GetResourceId(381523)
                    items(531) = StringTable5.GetResourceId(381614)
                    items(528) = StringTable5.GetResourceId(381721)

                ElseIf (tableId = 51) Then
                    items(530) = StringTable5.GetResourceId(381842)
                    items(3) = StringTable5.GetResourceId(381984)
                    ' Codes 50 and 51 pass the same arguments for indices 7 and 10; 52 and 53 each
                    ' use their own.
                    items(7) = StringTable5.GetResourceId(381396)
                    items(10) = StringTable5.GetResourceId(381523)
                    items(531) = StringTable5.GetResourceId(382101)
                    items(528) = StringTable5.GetResourceId(382192)

                ElseIf (tableId = 52) Then
                    items(530) = StringTable5.GetResourceId(382354)
                    items(3) = StringTable5.GetResourceId(382484)
                    items(7) = StringTable5.GetResourceId(382595)
                    items(10) = StringTable5.GetResourceId(382722)
                    items(531) = StringTable5.GetResourceId(382813)
                    items(528) = StringTable5.GetResourceId(382894)

                Else
                    ' Only code 53 reaches this Else: the outer test admits 50 to 53, and the
                    ' three tests above take 50, 51 and 52.
                    items(530) = StringTable5.GetResourceId(383056)
                    items(3) = StringTable5.GetResourceId(383198)
                    items(7) = StringTable5.GetResourceId(383321)
                    items(10) = StringTable5.GetResourceId(383448)
                    items(531) = StringTable5.GetResourceId(383539)
                    items(528) = StringTable5.GetResourceId(383630)

                End If

                ' Indices 161, 163 and 303 are per-code in the first group but shared by all four
                ' codes here.
                items(161) = StringTable5.GetResourceId(383844)
                items(527) = StringTable5.GetResourceId(383980)
                items(163) = StringTable5.GetResourceId(384110)
                ' Index 291 gets the same argument in all three groups.
                items(291) = StringTable5.GetResourceId(332161)
                items(292) = StringTable5.GetResourceId(384211)
                items(293) = StringTable5.GetResourceId(342715)
                items(294) = StringTable5.GetResourceId(384300)
                ' This index is valid only because upperBound is 532 for this group. Under the first
                ' group's bound of 529, this line would throw.
                items(532) = StringTable5.GetResourceId(384391)
                items(303) = StringTable5.GetResourceId(384494)
                items(326) = StringTable5.GetResourceId(343245)
                items(325) = StringTable5.GetResourceId(343543)
                items(332) = StringTable5.GetResourceId(343673)
                items(333) = StringTable5.GetResourceId(343841)
                items(336) = StringTable5.GetResourceId(343914)
                items(328) = StringTable5.GetResourceId(344062)
                items(339) = StringTable5.GetResourceId(344198)
                items(340) = StringTable5.GetResourceId(344364)
                ' Built exactly as index 349 in the first group: same prefix argument, same
                ' ComposeLongText suffix.
                items(349) = StringTable5.GetResourceId(344437) & ResourceLoader4.ComposeLongText()
                items(330) = StringTable5.GetResourceId(334034)
                items(331) = StringTable5.GetResourceId(376216)
                ' The array is passed at the same point relative to the surrounding writes as in
                ' the other two groups, and later assignments likewise win over anything the call
                ' sets at the same indices.
                ResourceLoader4.FillSecondaryEntries(items)
                items(343) = StringTable5.GetResourceId(334580)
                items(345) = StringTable5.GetResourceId(334687)
                items(346) = StringTable5.GetResourceId(334794)
                ' This prefix argument differs from the first group's but is the one the 54 to 57
                ' group uses.
                items(432) = StringTable5.GetResourceId(334903) & ResourceLoader4.ComposeShortText()
                items(433) = StringTable5.GetResourceId(335002)
                items(435) = StringTable5.GetResourceId(348152)
                ResourceLoader4.FillTertiaryEntries(items)
                items(431) = StringTable5.GetResourceId(335524)
                items(45) = StringTable5.GetResourceId(335631)
                items(335) = StringTable5.GetResourceId(376784)
                items(525) = StringTable5.GetResourceId(376907)
                items(526) = StringTable5.GetResourceId(377051)
                items(295) = StringTable5.GetResourceId(336058)
                items(521) = StringTable5.GetResourceId(377183)
                ' Index 529 needs no change of bound here, because 532 covers it; in the first
                ' group it is the top index.
                items(529) = StringTable5.GetResourceId(377315)
                items(11) = StringTable5.GetResourceId(336386)
                items(524) = StringTable5.GetResourceId(336479)
                items(307) = StringTable5.GetResourceId(336574)
                items(178) = StringTable5.GetResourceId(336665)
                items(181) = StringTable5.GetResourceId(336770)
                items(47) = StringTable5.GetResourceId(336857)
                items(112) = StringTable5.GetResourceId(336946)
                items(12) = StringTable5.GetResourceId(337051)
                items(522) = StringTable5.GetResourceId(337128)
                items(26) = StringTable5.GetResourceId(384603)
                items(25) = StringTable5.GetResourceId(384720)

                items(20) = StringTable5.GetResourceId(384815)
                items(21) = StringTable5.GetResourceId(384947)
                items(22) = StringTable5.GetResourceId(385058)
                items(523) = StringTable5.GetResourceId(385153)
                items(13) = StringTable5.GetResourceId(337662)
                items(296) = StringTable5.GetResourceId(337745)
                items(297) = StringTable5.GetResourceId(337838)
                items(298) = StringTable5.GetResourceId(337935)
                items(300) = StringTable5.GetResourceId(338014)
                items(301) = StringTable5.GetResourceId(338111)
                items(15) = StringTable5.GetResourceId(338200)
                items(27) = StringTable5.GetResourceId(338301)

                ' Picks indices 23 and 24 by code; the Else serves 53 only. The 54 to 57 group
                ' reuses these four pairs in order, so 54 gets 50's pair, 55 gets 51's, and so on.
                If (tableId = 50) Then
                    items(23) = StringTable5.GetResourceId(385266)
                    items(24) = StringTable5.GetResourceId(385389)
                ElseIf (tableId = 51) Then
                    items(23) = StringTable5.GetResourceId(385496)
                    items(24) = StringTable5.GetResourceId(385619)
                ElseIf (tableId = 52) Then
                    items(23) = StringTable5.GetResourceId(385726)
                    items(24) = StringTable5.GetResourceId(385849)
                Else
                    items(23) = StringTable5.GetResourceId(385956)
                    items(24) = StringTable5.GetResourceId(386079)
                End If

                ' Compared with the first group's tail, this one differs only at 155, 157, 158,
                ' 290, 18, 19 and 52 to 55; the remaining indices share arguments.
                items(26) = StringTable5.GetResourceId(338628)
                items(16) = StringTable5.GetResourceId(338745)
                items(17) = StringTable5.GetResourceId(338814)
                items(25) = StringTable5.GetResourceId(338893)
                items(150) = StringTable5.GetResourceId(338982)
                items(156) = StringTable5.GetResourceId(339083)
                items(154) = StringTable5.GetResourceId(339198)
                items(155) = StringTable5.GetResourceId(339293)
                items(157) = StringTable5.GetResourceId(339386)
                items(158) = StringTable5.GetResourceId(339483)
                items(290) = StringTable5.GetResourceId(339602)
                items(18) = StringTable5.GetResourceId(339719)
                items(19) = StringTable5.GetResourceId(339806)
                items(49) = StringTable5.GetResourceId(339962)
                items(50) = StringTable5.GetResourceId(340029)
                items(51) = StringTable5.GetResourceId(340106)
                items(52) = StringTable5.GetResourceId(386186)
                items(53) = StringTable5.GetResourceId(340310)
                items(54) = StringTable5.GetResourceId(340379)
                items(55) = StringTable5.GetResourceId(340458)
                ' Last write for codes 50 to 53; control skips the final ElseIf and the Sub
                ' returns.
                items(56) = StringTable5.GetResourceId(340547)

            ElseIf (tableId = 54 Or tableId = 55 Or tableId = 56 Or tableId = 57) Then
                title = StringTable5.GetResourceId(328957)
                ' Set to 532 for the same reason as for 50 to 53: branch writes reach 530 and 531,
                ' and the shared block writes 532.
                upperBound = 532
                ReDim items(upperBound)
                items(1) = StringTable5.GetResourceId(386305)
                items(9) = StringTable5.GetResourceId(386643)
                items(8) = StringTable5.GetResourceId(386793)
                items(6) = StringTable5.GetResourceId(386880)
                items(166) = StringTable5.GetResourceId(387003)
                items(167) = StringTable5.GetResourceId(387143)

                ' Indices 531 and 528 reuse the arguments of the code four lower (54 takes 50's,
                ' 55 takes 51's, and so on), while 530, 3, 7 and 10 use arguments of this group.
                If (tableId = 54) Then
                    items(530) = StringTable5.GetResourceId(387260)
                    items(3) = StringTable5.GetResourceId(387400)
                    items(7) = StringTable5.GetResourceId(387538)
                    items(10) = StringTable5.GetResourceId(387665)
                    items(531) = StringTable5.GetResourceId(381614)
                    items(528) = StringTable5.GetResourceId(381721)

                ElseIf (tableId = 55) Then
                    items(530) = StringTable5.GetResourceId(387756)
                    items(3) = StringTable5.GetResourceId(387896)
                    items(7) = StringTable5.GetResourceId(388036)
                    ' Codes 54 and 55 share the argument for index 10.
                    items(10) = StringTable5.GetResourceId(387665)
                    items(531) = StringTable5.GetResourceId(382101)
                    items(528) = StringTable5.GetResourceId(382192)

                ElseIf (tableId = 56) Then
                    items(530) = StringTable5.GetResourceId(388163)
                    items(3) = StringTable5.GetResourceId(388290)
                    items(7) = StringTable5.GetResourceId(388417)
                    items(10) = StringTable5.GetResourceId(388544)
                    items(531) = StringTable5.GetResourceId(382813)
                    items(528) = StringTable5.GetResourceId(382894)

                Else
                    ' Only code 57 reaches this Else, because the three tests above take 54, 55
                    ' and 56.
                    items(530) = StringTable5.GetResourceId(388635)
                    items(3) = StringTable5.GetResourceId(388775)
                    items(7) = StringTable5.GetResourceId(388915)
                    items(10) = StringTable5.GetResourceId(389042)
                    items(531) = StringTable5.GetResourceId(383539)
                    items(528) = StringTable5.GetResourceId(383630)

                End If

                ' Indices 161 and 163 take arguments of their own; 527 and most of what follows
                ' repeat the 50 to 53 group's arguments.
                items(161) = StringTable5.GetResourceId(389133)
                items(527) = StringTable5.GetResourceId(383980)
                items(163) = StringTable5.GetResourceId(389269)
                items(291) = StringTable5.GetResourceId(332161)
                items(292) = StringTable5.GetResourceId(384211)
                items(293) = StringTable5.GetResourceId(342715)
                items(294) = StringTable5.GetResourceId(384300)
                items(532) = StringTable5.GetResourceId(384391)
                items(303) = StringTable5.GetResourceId(384494)
                items(326) = StringTable5.GetResourceId(343245)
                items(325) = StringTable5.GetResourceId(343543)
                items(332) = StringTable5.GetResourceId(343673)
                items(333) = StringTable5.GetResourceId(343841)
                items(336) = StringTable5.GetResourceId(343914)
                items(328) = StringTable5.GetResourceId(344062)
                items(339) = StringTable5.GetResourceId(344198)
                items(340) = StringTable5.GetResourceId(344364)
                items(349) = StringTable5.GetResourceId(344437) & ResourceLoader4.ComposeLongText()
                items(330) = StringTable5.GetResourceId(334034)
                ' Index 331 uses an argument different from the one both other groups pass for
                ' this index.
                items(331) = StringTable5.GetResourceId(334286)
                ' Same hand-off order as in the other groups: FillSecondaryEntries, a few writes,
                ' then FillTertiaryEntries.
                ResourceLoader4.FillSecondaryEntries(items)
                items(343) = StringTable5.GetResourceId(334580)
                items(345) = StringTable5.GetResourceId(334687)
                items(346) = StringTable5.GetResourceId(334794)
                items(432) = StringTable5.GetResourceId(334903) & ResourceLoader4.ComposeShortText()
                items(433) = StringTable5.GetResourceId(335002)
                items(435) = StringTable5.GetResourceId(348152)
                ResourceLoader4.FillTertiaryEntries(items)
                items(431) = StringTable5.GetResourceId(335524)
                items(45) = StringTable5.GetResourceId(335631)
                items(335) = StringTable5.GetResourceId(376784)
                items(525) = StringTable5.GetResourceId(376907)
                items(526) = StringTable5.GetResourceId(377051)
                items(295) = StringTable5.GetResourceId(336058)
                items(521) = StringTable5.GetResourceId(377183)
                items(529) = StringTable5.GetResourceId(377315)
                items(11) = StringTable5.GetResourceId(336386)
                items(524) = StringTable5.GetResourceId(336479)
                items(307) = StringTable5.GetResourceId(336574)
                items(178) = StringTable5.GetResourceId(336665)
                items(181) = StringTable5.GetResourceId(336770)
                items(47) = StringTable5.GetResourceId(336857)
                items(112) = StringTable5.GetResourceId(336946)
                items(12) = StringTable5.GetResourceId(337051)
                items(522) = StringTable5.GetResourceId(337128)
                items(20) = StringTable5.GetResourceId(384815)
                items(21) = StringTable5.GetResourceId(384947)
                items(22) = StringTable5.GetResourceId(385058)
                items(523) = StringTable5.GetResourceId(385153)
                items(13) = StringTable5.GetResourceId(337662)
                items(296) = StringTable5.GetResourceId(337745)
                items(297) = StringTable5.GetResourceId(337838)
                items(298) = StringTable5.GetResourceId(337935)
                items(300) = StringTable5.GetResourceId(338014)
                items(301) = StringTable5.GetResourceId(338111)
                items(15) = StringTable5.GetResourceId(338200)
                items(27) = StringTable5.GetResourceId(338301)

                ' Same four pairs as the 50 to 53 group, taken in the same order; the Else serves
                ' 57.
                If (tableId = 54) Then
                    items(23) = StringTable5.GetResourceId(385266)
                    items(24) = StringTable5.GetResourceId(385389)
                ElseIf (tableId = 55) Then
                    items(23) = StringTable5.GetResourceId(385496)
                    items(24) = StringTable5.GetResourceId(385619)
                ElseIf (tableId = 56) Then
                    items(23) = StringTable5.GetResourceId(385726)
                    items(24) = StringTable5.GetResourceId(385849)
                Else
                    items(23) = StringTable5.GetResourceId(385956)
                    items(24) = StringTable5.GetResourceId(386079)
                End If

                items(26) = StringTable5.GetResourceId(338628)
                items(16) = StringTable5.GetResourceId(338745)
                items(17) = StringTable5.GetResourceId(338814)
                items(25) = StringTable5.GetResourceId(338893)
                items(150) = StringTable5.GetResourceId(338982)
                items(156) = StringTable5.GetResourceId(339083)
                items(154) = StringTable5.GetResourceId(339198)
                ' Indices 155, 157, 158 and 53 to 55 reuse the first group's arguments, 290, 18
                ' and 19 follow the 50 to 53 group, and index 52 has an argument of its own.
                items(155) = StringTable5.GetResourceId(379141)
                items(157) = StringTable5.GetResourceId(379234)
                items(158) = StringTable5.GetResourceId(379331)
                items(290) = StringTable5.GetResourceId(339602)
                items(18) = StringTable5.GetResourceId(339719)
                items(19) = StringTable5.GetResourceId(339806)
                items(49) = StringTable5.GetResourceId(339962)
                items(50) = StringTable5.GetResourceId(340029)
                items(51) = StringTable5.GetResourceId(340106)
                items(52) = StringTable5.GetResourceId(340193)
                items(53) = StringTable5.GetResourceId(379933)
                items(54) = StringTable5.GetResourceId(380002)
                items(55) = StringTable5.GetResourceId(380081)
                ' Last write of the method; the Sub returns with title, upperBound and items set
                ' for the 54 to 57 group.
                items(56) = StringTable5.GetResourceId(340547)
            End If
        End Sub

    End Module

End Namespace
