Namespace Charting

    Module ResourceTables3

        ''' <summary>
        ''' Only d is read; e, g and i are outputs. For a code outside 46 through 57 no branch
        ''' matches, and all three come back exactly as the caller passed them, so i is not
        ''' reallocated. In a matched group, every slot no line assigns stays Nothing, index 0 among
        ''' them.
        ''' </summary>
        Public Sub FillResourceTable(ByRef d As Integer, ByRef e As String, ByRef g As Integer, ByRef i() As String)

            If (d = 46 Or d = 47 Or d = 48 Or d = 49) Then
                ' All three groups use the same title resource. Only the table size and the
                ' entries differ between groups.
                e = StringTable5.GetResourceId(328957)
                g = 529
                ' ReDim allocates a new array with upper bound g and drops whatever the caller
                ' passed in. With g = 529 the valid indices are 0 through 529, which is 530 slots.
                ' Every index written below must stay at or under g, or the assignment throws
                ' IndexOutOfRangeException. Index 529 is written further down, so g cannot be
                ' lowered.
                ReDim i(g)
                i(1) = StringTable5.GetResourceId(373245)
                i(9) = StringTable5.GetResourceId(373583)
                i(8) = StringTable5.GetResourceId(373733)
                i(6) = StringTable5.GetResourceId(373820)
                i(166) = StringTable5.GetResourceId(373943)
                i(167) = StringTable5.GetResourceId(374083)
                ' These are the per-code entries. Slot 161 gets the same resource for all four
                ' codes. Codes 47 to 49 also share slots 7, 10, 163 and 303, and only code 46
                ' differs in those slots.
                If (d = 46) Then
                    i(3) = StringTable5.GetResourceId(374200)
                    i(161) = StringTable5.GetResourceId(374346)
                    i(7) = StringTable5.GetResourceId(374482)
                    i(10) = StringTable5.GetResourceId(374634)
                    i(163) = StringTable5.GetResourceId(374727)
                    i(303) = StringTable5.GetResourceId(374828)
                ElseIf (d = 47) Then
                    i(3) = StringTable5.GetResourceId(374937)
                    i(161) = StringTable5.GetResourceId(374346)
                    ' Slot 528 is set only for codes 47 to 49. For code 46 it stays Nothing, so
                    ' anything reading this table has to allow an empty entry there.
                    i(528) = StringTable5.GetResourceId(375071)
                    i(7) = StringTable5.GetResourceId(375160)
                    i(10) = StringTable5.GetResourceId(375312)
                    i(163) = StringTable5.GetResourceId(375405)
                    i(303) = StringTable5.GetResourceId(375506)
                ElseIf (d = 48) Then
                    i(3) = StringTable5.GetResourceId(375615)
                    i(161) = StringTable5.GetResourceId(374346)
                    i(528) = StringTable5.GetResourceId(375738)
                    i(7) = StringTable5.GetResourceId(375160)
                    i(10) = StringTable5.GetResourceId(375312)
                    i(163) = StringTable5.GetResourceId(375405)
                    i(303) = StringTable5.GetResourceId(375506)
                ElseIf (d = 49) Then
                    i(3) = StringTable5.GetResourceId(375827)
                    i(161) = StringTable5.GetResourceId(374346)
                    i(528) = StringTable5.GetResourceId(375963)
                    i(7) = StringTable5.GetResourceId(375160)
                    i(10) = StringTable5.GetResourceId(375312)
                    i(163) = StringTable5.GetResourceId(375405)
                    i(303) = StringTable5.GetResourceId(375506)
                End If

                i(527) = StringTable5.GetResourceId(376086)
                i(291) = StringTable5.GetResourceId(332161)
                i(292) = StringTable5.GetResourceId(347693)
                i(293) = StringTable5.GetResourceId(347782)
                i(294) = StringTable5.GetResourceId(347873)
                i(326) = StringTable5.GetResourceId(343245)
                i(325) = StringTable5.GetResourceId(343543)
                i(332) = StringTable5.GetResourceId(343673)
                i(333) = StringTable5.GetResourceId(343841)
                i(336) = StringTable5.GetResourceId(343914)
                i(328) = StringTable5.GetResourceId(344062)
                i(339) = StringTable5.GetResourceId(344198)
                i(340) = StringTable5.GetResourceId(344364)
                ' The resource text is joined directly to the helper's composed text, and no
                ' separator is added here.
                i(349) = StringTable5.GetResourceId(344437) & ResourceLoader4.ComposeLongText()
                i(330) = StringTable5.GetResourceId(334034)
                i(331) = StringTable5.GetResourceId(376216)
                ' The helper gets this same array and fills it in place. Any index it writes that
                ' is also assigned later in this branch ends up with the later value. Moving a
                ' line from one side of this call to the other can therefore change which text
                ' wins.
                ResourceLoader4.FillSecondaryEntries(i)
                i(343) = StringTable5.GetResourceId(334580)
                i(345) = StringTable5.GetResourceId(334687)
                i(346) = StringTable5.GetResourceId(334794)
                ' The helper's short text is appended right after the resource text with no
                ' separator. The second and third groups use a different leading resource for this
                ' slot.
                i(432) = StringTable5.GetResourceId(344538) & ResourceLoader4.ComposeShortText()
                i(433) = StringTable5.GetResourceId(344637)
                i(435) = StringTable5.GetResourceId(376510)
                ' The ordering rule from the earlier helper call applies here too. Assignments
                ' after this line override anything the helper left at the same index.
                ResourceLoader4.FillTertiaryEntries(i)
                i(431) = StringTable5.GetResourceId(335524)
                i(45) = StringTable5.GetResourceId(335631)
                i(335) = StringTable5.GetResourceId(376784)
                i(525) = StringTable5.GetResourceId(376907)
                i(526) = StringTable5.GetResourceId(377051)
                i(295) = StringTable5.GetResourceId(336058)
                i(521) = StringTable5.GetResourceId(377183)
                ' This is the highest index written for codes 46 to 49, and it equals g. Any entry
                ' added above 529 would need g raised first.
                i(529) = StringTable5.GetResourceId(377315)
                i(11) = StringTable5.GetResourceId(336386)
                i(524) = StringTable5.GetResourceId(336479)
                i(307) = StringTable5.GetResourceId(336574)
                i(178) = StringTable5.GetResourceId(336665)
                i(181) = StringTable5.GetResourceId(336770)
                i(47) = StringTable5.GetResourceId(336857)
                i(112) = StringTable5.GetResourceId(336946)
                i(12) = StringTable5.GetResourceId(337051)
                i(522) = StringTable5.GetResourceId(337128)
                i(20) = StringTable5.GetResourceId(377424)
                i(21) = StringTable5.GetResourceId(377554)
                i(22) = StringTable5.GetResourceId(377665)
                i(523) = StringTable5.GetResourceId(377760)
                i(13) = StringTable5.GetResourceId(377873)
                i(296) = StringTable5.GetResourceId(337745)
                i(297) = StringTable5.GetResourceId(337838)
                i(298) = StringTable5.GetResourceId(377956)
                i(300) = StringTable5.GetResourceId(378035)
                i(301) = StringTable5.GetResourceId(378132)
                i(15) = StringTable5.GetResourceId(338200)
                i(27) = StringTable5.GetResourceId(338301)

                ' The outer test already limits d to 46 through 49, so the final Else handles
                ' exactly code 49. A code added to the outer test without its own branch here
                ' would fall into that Else and get code 49's entries.
                If (d = 46) Then
                    i(23) = StringTable5.GetResourceId(378221)
                    i(24) = StringTable5.GetResourceId(378344)
                ElseIf (d = 47) Then
                    i(23) = StringTable5.GetResourceId(378451)
                    i(24) = StringTable5.GetResourceId(378574)
                ElseIf (d = 48) Then
                    i(23) = StringTable5.GetResourceId(378681)
                    i(24) = StringTable5.GetResourceId(378804)
                Else
                    i(23) = StringTable5.GetResourceId(378911)
                    i(24) = StringTable5.GetResourceId(379034)
                End If

                i(26) = StringTable5.GetResourceId(338628)
                i(16) = StringTable5.GetResourceId(338745)
                i(17) = StringTable5.GetResourceId(338814)
                i(25) = StringTable5.GetResourceId(338893)
                i(150) = StringTable5.GetResourceId(338982)
                i(156) = StringTable5.GetResourceId(339083)
                i(154) = StringTable5.GetResourceId(339198)
                i(155) = StringTable5.GetResourceId(379141)
                i(157) = StringTable5.GetResourceId(379234)
                i(158) = StringTable5.GetResourceId(379331)
                i(290) = StringTable5.GetResourceId(379450)
                i(18) = StringTable5.GetResourceId(379569)
                i(19) = StringTable5.GetResourceId(379658)
                i(49) = StringTable5.GetResourceId(339962)
                i(50) = StringTable5.GetResourceId(340029)
                i(51) = StringTable5.GetResourceId(340106)
                i(52) = StringTable5.GetResourceId(379816)
                i(53) = StringTable5.GetResourceId(379933)
                i(54) = StringTable5.GetResourceId(380002)
                i(55) = StringTable5.GetResourceId(380081)
                i(56) = StringTable5.GetResourceId(340547)

            ElseIf (d = 50 Or d = 51 Or d = 52 Or d = 53) Then
                ' The title resource is the same one used by the first group. Only the sizing and
                ' the per-code entries set this group apart.
                e = StringTable5.GetResourceId(328957)
                g = 532
                ' An upper bound of 532 gives indices 0 through 532, which is 533 slots. The
                ' shared block writes index 532, so g must be at least that for these codes.
                ReDim i(g)
                i(1) = StringTable5.GetResourceId(380170)
                i(9) = StringTable5.GetResourceId(380508)
                i(8) = StringTable5.GetResourceId(380658)
                i(6) = StringTable5.GetResourceId(380745)
                i(166) = StringTable5.GetResourceId(380868)
                i(167) = StringTable5.GetResourceId(381008)

                ' The closing Else covers only code 53, because the outer test admits only 50
                ' through 53. A code added to the outer test without its own branch would receive
                ' code 53's text.
                If (d = 50) Then
                    i(530) = StringTable5.GetResourceId(381125)
                    i(3) = StringTable5.GetResourceId(381271)
                    i(7) = StringTable5.GetResourceId(381396)
                    i(10) = StringTable5.GetResourceId(381523)
                    i(531) = StringTable5.GetResourceId(381614)
                    i(528) = StringTable5.GetResourceId(381721)

                ElseIf (d = 51) Then
                    i(530) = StringTable5.GetResourceId(381842)
                    i(3) = StringTable5.GetResourceId(381984)
                    i(7) = StringTable5.GetResourceId(381396)
                    i(10) = StringTable5.GetResourceId(381523)
                    i(531) = StringTable5.GetResourceId(382101)
                    i(528) = StringTable5.GetResourceId(382192)

                ElseIf (d = 52) Then
                    i(530) = StringTable5.GetResourceId(382354)
                    i(3) = StringTable5.GetResourceId(382484)
                    i(7) = StringTable5.GetResourceId(382595)
                    i(10) = StringTable5.GetResourceId(382722)
                    i(531) = StringTable5.GetResourceId(382813)
                    i(528) = StringTable5.GetResourceId(382894)

                Else
                    i(530) = StringTable5.GetResourceId(383056)
                    i(3) = StringTable5.GetResourceId(383198)
                    i(7) = StringTable5.GetResourceId(383321)
                    i(10) = StringTable5.GetResourceId(383448)
                    i(531) = StringTable5.GetResourceId(383539)
                    i(528) = StringTable5.GetResourceId(383630)

                End If

                ' Slots 161 and 163 are the same for all four codes in this group, so they are set
                ' once after the per-code block. In the first group, slot 161 is set inside each
                ' branch instead.
                i(161) = StringTable5.GetResourceId(383844)
                i(527) = StringTable5.GetResourceId(383980)
                i(163) = StringTable5.GetResourceId(384110)
                i(291) = StringTable5.GetResourceId(332161)
                i(292) = StringTable5.GetResourceId(384211)
                i(293) = StringTable5.GetResourceId(342715)
                i(294) = StringTable5.GetResourceId(384300)
                ' This index is valid only because g is 532 for this group. Under the first
                ' group's bound of 529, this line would throw.
                i(532) = StringTable5.GetResourceId(384391)
                i(303) = StringTable5.GetResourceId(384494)
                i(326) = StringTable5.GetResourceId(343245)
                i(325) = StringTable5.GetResourceId(343543)
                i(332) = StringTable5.GetResourceId(343673)
                i(333) = StringTable5.GetResourceId(343841)
                i(336) = StringTable5.GetResourceId(343914)
                i(328) = StringTable5.GetResourceId(344062)
                i(339) = StringTable5.GetResourceId(344198)
                i(340) = StringTable5.GetResourceId(344364)
                i(349) = StringTable5.GetResourceId(344437) & ResourceLoader4.ComposeLongText()
                i(330) = StringTable5.GetResourceId(334034)
                i(331) = StringTable5.GetResourceId(376216)
                ' As in the first group, entries assigned after this call take precedence over
                ' whatever the helper wrote at the same index.
                ResourceLoader4.FillSecondaryEntries(i)
                i(343) = StringTable5.GetResourceId(334580)
                i(345) = StringTable5.GetResourceId(334687)
                i(346) = StringTable5.GetResourceId(334794)
                i(432) = StringTable5.GetResourceId(334903) & ResourceLoader4.ComposeShortText()
                i(433) = StringTable5.GetResourceId(335002)
                i(435) = StringTable5.GetResourceId(348152)
                ' Anything set below replaces a value the helper left at the same index, so the
                ' order of these lines relative to the call matters.
                ResourceLoader4.FillTertiaryEntries(i)
                i(431) = StringTable5.GetResourceId(335524)
                i(45) = StringTable5.GetResourceId(335631)
                i(335) = StringTable5.GetResourceId(376784)
                i(525) = StringTable5.GetResourceId(376907)
                i(526) = StringTable5.GetResourceId(377051)
                i(295) = StringTable5.GetResourceId(336058)
                i(521) = StringTable5.GetResourceId(377183)
                i(529) = StringTable5.GetResourceId(377315)
                i(11) = StringTable5.GetResourceId(336386)
                i(524) = StringTable5.GetResourceId(336479)
                i(307) = StringTable5.GetResourceId(336574)
                i(178) = StringTable5.GetResourceId(336665)
                i(181) = StringTable5.GetResourceId(336770)
                i(47) = StringTable5.GetResourceId(336857)
                i(112) = StringTable5.GetResourceId(336946)
                i(12) = StringTable5.GetResourceId(337051)
                i(522) = StringTable5.GetResourceId(337128)
                i(26) = StringTable5.GetResourceId(384603)
                i(25) = StringTable5.GetResourceId(384720)

                i(20) = StringTable5.GetResourceId(384815)
                i(21) = StringTable5.GetResourceId(384947)
                i(22) = StringTable5.GetResourceId(385058)
                i(523) = StringTable5.GetResourceId(385153)
                i(13) = StringTable5.GetResourceId(337662)
                i(296) = StringTable5.GetResourceId(337745)
                i(297) = StringTable5.GetResourceId(337838)
                i(298) = StringTable5.GetResourceId(337935)
                i(300) = StringTable5.GetResourceId(338014)
                i(301) = StringTable5.GetResourceId(338111)
                i(15) = StringTable5.GetResourceId(338200)
                i(27) = StringTable5.GetResourceId(338301)

                ' The Else here is reached only for code 53. Each code's pair for slots 23 and 24
                ' is the same pair used by the code at the same position in the next group.
                If (d = 50) Then
                    i(23) = StringTable5.GetResourceId(385266)
                    i(24) = StringTable5.GetResourceId(385389)
                ElseIf (d = 51) Then
                    i(23) = StringTable5.GetResourceId(385496)
                    i(24) = StringTable5.GetResourceId(385619)
                ElseIf (d = 52) Then
                    i(23) = StringTable5.GetResourceId(385726)
                    i(24) = StringTable5.GetResourceId(385849)
                Else
                    i(23) = StringTable5.GetResourceId(385956)
                    i(24) = StringTable5.GetResourceId(386079)
                End If

                i(26) = StringTable5.GetResourceId(338628)
                i(16) = StringTable5.GetResourceId(338745)
                i(17) = StringTable5.GetResourceId(338814)
                i(25) = StringTable5.GetResourceId(338893)
                i(150) = StringTable5.GetResourceId(338982)
                i(156) = StringTable5.GetResourceId(339083)
                i(154) = StringTable5.GetResourceId(339198)
                i(155) = StringTable5.GetResourceId(339293)
                i(157) = StringTable5.GetResourceId(339386)
                i(158) = StringTable5.GetResourceId(339483)
                i(290) = StringTable5.GetResourceId(339602)
                i(18) = StringTable5.GetResourceId(339719)
                i(19) = StringTable5.GetResourceId(339806)
                i(49) = StringTable5.GetResourceId(339962)
                i(50) = StringTable5.GetResourceId(340029)
                i(51) = StringTable5.GetResourceId(340106)
                i(52) = StringTable5.GetResourceId(386186)
                i(53) = StringTable5.GetResourceId(340310)
                i(54) = StringTable5.GetResourceId(340379)
                i(55) = StringTable5.GetResourceId(340458)
                i(56) = StringTable5.GetResourceId(340547)

            ElseIf (d = 54 Or d = 55 Or d = 56 Or d = 57) Then
                e = StringTable5.GetResourceId(328957)
                g = 532
                ' The same sizing rule applies as in the previous group. Index 532 is written
                ' below, so 532 is the smallest bound that holds every entry.
                ReDim i(g)
                i(1) = StringTable5.GetResourceId(386305)
                i(9) = StringTable5.GetResourceId(386643)
                i(8) = StringTable5.GetResourceId(386793)
                i(6) = StringTable5.GetResourceId(386880)
                i(166) = StringTable5.GetResourceId(387003)
                i(167) = StringTable5.GetResourceId(387143)

                ' The closing Else covers only code 57. Slots 531 and 528 reuse the resources at
                ' the matching position of the previous group: 54 pairs with 50, 55 with 51, 56
                ' with 52, and 57 with 53.
                If (d = 54) Then
                    i(530) = StringTable5.GetResourceId(387260)
                    i(3) = StringTable5.GetResourceId(387400)
                    i(7) = StringTable5.GetResourceId(387538)
                    i(10) = StringTable5.GetResourceId(387665)
                    i(531) = StringTable5.GetResourceId(381614)
                    i(528) = StringTable5.GetResourceId(381721)

                ElseIf (d = 55) Then
                    i(530) = StringTable5.GetResourceId(387756)
                    i(3) = StringTable5.GetResourceId(387896)
                    i(7) = StringTable5.GetResourceId(388036)
                    i(10) = StringTable5.GetResourceId(387665)
                    i(531) = StringTable5.GetResourceId(382101)
                    i(528) = StringTable5.GetResourceId(382192)

                ElseIf (d = 56) Then
                    i(530) = StringTable5.GetResourceId(388163)
                    i(3) = StringTable5.GetResourceId(388290)
                    i(7) = StringTable5.GetResourceId(388417)
                    i(10) = StringTable5.GetResourceId(388544)
                    i(531) = StringTable5.GetResourceId(382813)
                    i(528) = StringTable5.GetResourceId(382894)

                Else
                    i(530) = StringTable5.GetResourceId(388635)
                    i(3) = StringTable5.GetResourceId(388775)
                    i(7) = StringTable5.GetResourceId(388915)
                    i(10) = StringTable5.GetResourceId(389042)
                    i(531) = StringTable5.GetResourceId(383539)
                    i(528) = StringTable5.GetResourceId(383630)

                End If

                ' Slots 161 and 163 are shared by codes 54 to 57, but they use different resources
                ' from codes 50 to 53.
                i(161) = StringTable5.GetResourceId(389133)
                i(527) = StringTable5.GetResourceId(383980)
                i(163) = StringTable5.GetResourceId(389269)
                i(291) = StringTable5.GetResourceId(332161)
                i(292) = StringTable5.GetResourceId(384211)
                i(293) = StringTable5.GetResourceId(342715)
                i(294) = StringTable5.GetResourceId(384300)
                i(532) = StringTable5.GetResourceId(384391)
                i(303) = StringTable5.GetResourceId(384494)
                i(326) = StringTable5.GetResourceId(343245)
                i(325) = StringTable5.GetResourceId(343543)
                i(332) = StringTable5.GetResourceId(343673)
                i(333) = StringTable5.GetResourceId(343841)
                i(336) = StringTable5.GetResourceId(343914)
                i(328) = StringTable5.GetResourceId(344062)
                i(339) = StringTable5.GetResourceId(344198)
                i(340) = StringTable5.GetResourceId(344364)
                i(349) = StringTable5.GetResourceId(344437) & ResourceLoader4.ComposeLongText()
                i(330) = StringTable5.GetResourceId(334034)
                i(331) = StringTable5.GetResourceId(334286)
                ' The same ordering rule applies here. Later assignments in this branch win over
                ' helper output at a shared index.
                ResourceLoader4.FillSecondaryEntries(i)
                i(343) = StringTable5.GetResourceId(334580)
                i(345) = StringTable5.GetResourceId(334687)
                i(346) = StringTable5.GetResourceId(334794)
                i(432) = StringTable5.GetResourceId(334903) & ResourceLoader4.ComposeShortText()
                i(433) = StringTable5.GetResourceId(335002)
                i(435) = StringTable5.GetResourceId(348152)
                ' Assignments after this call override helper output at any index they share.
                ResourceLoader4.FillTertiaryEntries(i)
                i(431) = StringTable5.GetResourceId(335524)
                i(45) = StringTable5.GetResourceId(335631)
                i(335) = StringTable5.GetResourceId(376784)
                i(525) = StringTable5.GetResourceId(376907)
                i(526) = StringTable5.GetResourceId(377051)
                i(295) = StringTable5.GetResourceId(336058)
                i(521) = StringTable5.GetResourceId(377183)
                i(529) = StringTable5.GetResourceId(377315)
                i(11) = StringTable5.GetResourceId(336386)
                i(524) = StringTable5.GetResourceId(336479)
                i(307) = StringTable5.GetResourceId(336574)
                i(178) = StringTable5.GetResourceId(336665)
                i(181) = StringTable5.GetResourceId(336770)
                i(47) = StringTable5.GetResourceId(336857)
                i(112) = StringTable5.GetResourceId(336946)
                i(12) = StringTable5.GetResourceId(337051)
                i(522) = StringTable5.GetResourceId(337128)
                i(20) = StringTable5.GetResourceId(384815)
                i(21) = StringTable5.GetResourceId(384947)
                i(22) = StringTable5.GetResourceId(385058)
                i(523) = StringTable5.GetResourceId(385153)
                i(13) = StringTable5.GetResourceId(337662)
                i(296) = StringTable5.GetResourceId(337745)
                i(297) = StringTable5.GetResourceId(337838)
                i(298) = StringTable5.GetResourceId(337935)
                i(300) = StringTable5.GetResourceId(338014)
                i(301) = StringTable5.GetResourceId(338111)
                i(15) = StringTable5.GetResourceId(338200)
                i(27) = StringTable5.GetResourceId(338301)

                ' These pairs repeat the ones for codes 50 to 53 position by position. Each pair
                ' is written out separately in both places, so changing one group's pair leaves
                ' the other unchanged.
                If (d = 54) Then
                    i(23) = StringTable5.GetResourceId(385266)
                    i(24) = StringTable5.GetResourceId(385389)
                ElseIf (d = 55) Then
                    i(23) = StringTable5.GetResourceId(385496)
                    i(24) = StringTable5.GetResourceId(385619)
                ElseIf (d = 56) Then
                    i(23) = StringTable5.GetResourceId(385726)
                    i(24) = StringTable5.GetResourceId(385849)
                Else
                    i(23) = StringTable5.GetResourceId(385956)
                    i(24) = StringTable5.GetResourceId(386079)
                End If

                i(26) = StringTable5.GetResourceId(338628)
                i(16) = StringTable5.GetResourceId(338745)
                i(17) = StringTable5.GetResourceId(338814)
                i(25) = StringTable5.GetResourceId(338893)
                i(150) = StringTable5.GetResourceId(338982)
                i(156) = StringTable5.GetResourceId(339083)
                i(154) = StringTable5.GetResourceId(339198)
                i(155) = StringTable5.GetResourceId(379141)
                i(157) = StringTable5.GetResourceId(379234)
                i(158) = StringTable5.GetResourceId(379331)
                i(290) = StringTable5.GetResourceId(339602)
                i(18) = StringTable5.GetResourceId(339719)
                i(19) = StringTable5.GetResourceId(339806)
                i(49) = StringTable5.GetResourceId(339962)
                i(50) = StringTable5.GetResourceId(340029)
                i(51) = StringTable5.GetResourceId(340106)
                i(52) = StringTable5.GetResourceId(340193)
                i(53) = StringTable5.GetResourceId(379933)
                i(54) = StringTable5.GetResourceId(380002)
                i(55) = StringTable5.GetResourceId(380081)
                i(56) = StringTable5.GetResourceId(340547)
            End If
        End Sub

    End Module

End Namespace
