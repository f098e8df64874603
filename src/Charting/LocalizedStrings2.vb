' Fills a caller's prompt text and numbered answer-text array for one of three screen numbers (22,
' 23 or 24), taking every string from StringTable5.GetResourceId. The module keeps no state
' between calls, and all output goes back through the ByRef parameters. Each case sets ScreenText,
' then NumTexts, then resizes theTexts to that bound before filling chosen slots, and that order
' matters. The three cases fill the same 53 slot numbers with the same shared prompt, but some
' slots get different lookup arguments in each case.
Namespace Charting
''' <summary>
''' Holds only LoadStrings, so callers reach it as a plain shared procedure without creating an
''' instance.
''' </summary>
Module LocalizedStrings2

    ''' <summary>
    ''' The ScreenQuestion argument is only read here, even though it is passed ByRef. For any value
    ''' other than 22, 23 or 24, no case matches and nothing is assigned, so ScreenText, NumTexts
    ''' and theTexts keep whatever the caller passed in. Callers that reuse variables across calls
    ''' may therefore see stale data from an earlier screen.
    ''' </summary>
    Public Sub LoadStrings(ByRef ScreenQuestion As Integer, ByRef ScreenText As String, ByRef NumTexts As Integer, ByRef theTexts As String())
        ' The cases are matched by exact integer value. Screens 22, 23 and 24 each rebuild the
        ' whole output set themselves, so a new screen needs its own complete case block rather
        ' than a partial one.
        Select Case ScreenQuestion
            ' This case's table is the baseline that the other two cases mostly repeat. Cases 23
            ' and 24 reuse many of the same lookup arguments and change only selected slots.
            Case 22
                ' All three cases pass the same argument here, so every handled screen shows one
                ' common prompt text.
                ScreenText = StringTable5.GetResourceId(457693)
                ' NumTexts must be set before the ReDim below because it sizes the array. It also
                ' becomes the upper bound callers can loop to.
                NumTexts = 310
                ' ReDim without Preserve throws away any array the caller passed in and creates
                ' 311 elements, indices 0 through 310. Every slot starts as Nothing. Slot 0 is
                ' never assigned in any case, and neither are gaps such as 2, 3, 5 and 10, so only
                ' 53 of the 311 slots hold text. Code reading theTexts must allow for Nothing
                ' entries. Assigning slots before this line would write into the caller's old
                ' array, which might be too small or not exist.
                ReDim theTexts(NumTexts)
                ' Slots are assigned out of numeric order, but each index is written exactly once
                ' per case, so reordering these lines does not change the result.
                theTexts(1) = StringTable5.GetResourceId(931542)
                theTexts(8) = StringTable5.GetResourceId(931674)
                theTexts(6) = StringTable5.GetResourceId(931810)
                theTexts(117) = StringTable5.GetResourceId(931956)
                theTexts(118) = StringTable5.GetResourceId(932098)
                theTexts(9) = StringTable5.GetResourceId(932230)
                theTexts(307) = StringTable5.GetResourceId(932384)
                theTexts(4) = StringTable5.GetResourceId(942323)
                theTexts(112) = StringTable5.GetResourceId(942463)
                ' Index 310 is the highest slot filled and equals NumTexts, so it is the last
                ' valid element. Adding a slot above 310 would need NumTexts raised first, or the
                ' assignment throws an IndexOutOfRangeException.
                theTexts(310) = StringTable5.GetResourceId(932790)
                theTexts(308) = StringTable5.GetResourceId(932922)
                theTexts(7) = StringTable5.GetResourceId(933056)
                ' Slots 291 to 294 get the same four arguments in all three cases, so a change
                ' here affects every screen.
                theTexts(291) = StringTable5.GetResourceId(421752)
                theTexts(292) = StringTable5.GetResourceId(918573)
                theTexts(293) = StringTable5.GetResourceId(918660)
                theTexts(294) = StringTable5.GetResourceId(918751)
                theTexts(305) = StringTable5.GetResourceId(933177)
                theTexts(309) = StringTable5.GetResourceId(933315)
                theTexts(302) = StringTable5.GetResourceId(933436)
                theTexts(45) = StringTable5.GetResourceId(442331)
                theTexts(295) = StringTable5.GetResourceId(459480)
                theTexts(11) = StringTable5.GetResourceId(459581)
                theTexts(161) = StringTable5.GetResourceId(459674)
                theTexts(47) = StringTable5.GetResourceId(459759)
                theTexts(28) = StringTable5.GetResourceId(618718)
                theTexts(144) = StringTable5.GetResourceId(459963)
                theTexts(12) = StringTable5.GetResourceId(460032)
                theTexts(20) = StringTable5.GetResourceId(933568)
                theTexts(22) = StringTable5.GetResourceId(933675)
                theTexts(145) = StringTable5.GetResourceId(933821)
                theTexts(46) = StringTable5.GetResourceId(933930)
                theTexts(13) = StringTable5.GetResourceId(741950)
                theTexts(296) = StringTable5.GetResourceId(460609)
                theTexts(297) = StringTable5.GetResourceId(460702)
                theTexts(298) = StringTable5.GetResourceId(460799)
                theTexts(300) = StringTable5.GetResourceId(883970)
                theTexts(301) = StringTable5.GetResourceId(915543)
                theTexts(15) = StringTable5.GetResourceId(444752)
                theTexts(27) = StringTable5.GetResourceId(444853)
                theTexts(23) = StringTable5.GetResourceId(942588)
                theTexts(24) = StringTable5.GetResourceId(942711)
                theTexts(16) = StringTable5.GetResourceId(902756)
                theTexts(17) = StringTable5.GetResourceId(902825)
                theTexts(25) = StringTable5.GetResourceId(902904)
                theTexts(157) = StringTable5.GetResourceId(942818)
                theTexts(158) = StringTable5.GetResourceId(942935)
                theTexts(153) = StringTable5.GetResourceId(943052)
                theTexts(154) = StringTable5.GetResourceId(943194)
                theTexts(155) = StringTable5.GetResourceId(943311)
                theTexts(159) = StringTable5.GetResourceId(943430)
                theTexts(290) = StringTable5.GetResourceId(485027)
                theTexts(18) = StringTable5.GetResourceId(903762)
                theTexts(19) = StringTable5.GetResourceId(903849)
            ' This case copies case 22's layout slot for slot, including the same NumTexts and the
            ' same prompt. It swaps in different arguments for slots such as 1, 4, 6 to 9, 20, 22
            ' to 24, 46, 112, 117, 118, 145, 153 to 155, 159, 305, 307 and 308.
            Case 23
                ScreenText = StringTable5.GetResourceId(457693)
                NumTexts = 310
                ' The ReDim has to happen again in this case because the cases are independent.
                ' The array from an earlier call is not carried over.
                ReDim theTexts(NumTexts)
                theTexts(1) = StringTable5.GetResourceId(943582)
                theTexts(8) = StringTable5.GetResourceId(943714)
                theTexts(6) = StringTable5.GetResourceId(943850)
                theTexts(117) = StringTable5.GetResourceId(943996)
                theTexts(118) = StringTable5.GetResourceId(944138)
                theTexts(9) = StringTable5.GetResourceId(944270)
                theTexts(307) = StringTable5.GetResourceId(944424)
                theTexts(4) = StringTable5.GetResourceId(944584)
                theTexts(112) = StringTable5.GetResourceId(944714)
                ' Slot 310 uses the same argument in all three cases, as do 309 and 302 just
                ' below.
                theTexts(310) = StringTable5.GetResourceId(932790)
                theTexts(308) = StringTable5.GetResourceId(944839)
                theTexts(7) = StringTable5.GetResourceId(944973)
                theTexts(291) = StringTable5.GetResourceId(421752)
                theTexts(292) = StringTable5.GetResourceId(918573)
                theTexts(293) = StringTable5.GetResourceId(918660)
                theTexts(294) = StringTable5.GetResourceId(918751)
                theTexts(305) = StringTable5.GetResourceId(945094)
                theTexts(309) = StringTable5.GetResourceId(933315)
                theTexts(302) = StringTable5.GetResourceId(933436)
                theTexts(45) = StringTable5.GetResourceId(442331)
                theTexts(295) = StringTable5.GetResourceId(459480)
                theTexts(11) = StringTable5.GetResourceId(459581)
                theTexts(161) = StringTable5.GetResourceId(459674)
                theTexts(47) = StringTable5.GetResourceId(459759)
                theTexts(28) = StringTable5.GetResourceId(618718)
                theTexts(144) = StringTable5.GetResourceId(459963)
                theTexts(12) = StringTable5.GetResourceId(460032)
                theTexts(20) = StringTable5.GetResourceId(945217)
                theTexts(22) = StringTable5.GetResourceId(945324)
                theTexts(145) = StringTable5.GetResourceId(945460)
                theTexts(46) = StringTable5.GetResourceId(945569)
                theTexts(13) = StringTable5.GetResourceId(741950)
                theTexts(296) = StringTable5.GetResourceId(460609)
                theTexts(297) = StringTable5.GetResourceId(460702)
                theTexts(298) = StringTable5.GetResourceId(460799)
                theTexts(300) = StringTable5.GetResourceId(883970)
                theTexts(301) = StringTable5.GetResourceId(915543)
                theTexts(15) = StringTable5.GetResourceId(444752)
                theTexts(27) = StringTable5.GetResourceId(444853)
                theTexts(23) = StringTable5.GetResourceId(945703)
                theTexts(24) = StringTable5.GetResourceId(945826)
                theTexts(16) = StringTable5.GetResourceId(902756)
                theTexts(17) = StringTable5.GetResourceId(902825)
                theTexts(25) = StringTable5.GetResourceId(902904)
                theTexts(157) = StringTable5.GetResourceId(942818)
                theTexts(158) = StringTable5.GetResourceId(942935)
                theTexts(153) = StringTable5.GetResourceId(945933)
                theTexts(154) = StringTable5.GetResourceId(946069)
                theTexts(155) = StringTable5.GetResourceId(946186)
                theTexts(159) = StringTable5.GetResourceId(946305)
                theTexts(290) = StringTable5.GetResourceId(485027)
                theTexts(18) = StringTable5.GetResourceId(903762)
                theTexts(19) = StringTable5.GetResourceId(903849)
            ' This case shares more lookups with case 22 than case 23 does. For example, slots 6,
            ' 117, 118, 112, 7, 20, 145 and 46 match case 22. Unlike both other cases, it also
            ' gives slots 157, 158 and 155 their own arguments.
            Case 24
                ScreenText = StringTable5.GetResourceId(457693)
                NumTexts = 310
                ' As in the other cases, this bound must not be lowered below 310, because slots
                ' 307 to 310 are filled below.
                ReDim theTexts(NumTexts)
                theTexts(1) = StringTable5.GetResourceId(946457)
                theTexts(8) = StringTable5.GetResourceId(946589)
                theTexts(6) = StringTable5.GetResourceId(931810)
                theTexts(117) = StringTable5.GetResourceId(931956)
                theTexts(118) = StringTable5.GetResourceId(932098)
                theTexts(9) = StringTable5.GetResourceId(946725)
                theTexts(307) = StringTable5.GetResourceId(946879)
                theTexts(4) = StringTable5.GetResourceId(947033)
                theTexts(112) = StringTable5.GetResourceId(942463)
                theTexts(310) = StringTable5.GetResourceId(932790)
                theTexts(308) = StringTable5.GetResourceId(947128)
                theTexts(7) = StringTable5.GetResourceId(933056)
                theTexts(291) = StringTable5.GetResourceId(421752)
                theTexts(292) = StringTable5.GetResourceId(918573)
                theTexts(293) = StringTable5.GetResourceId(918660)
                theTexts(294) = StringTable5.GetResourceId(918751)
                theTexts(305) = StringTable5.GetResourceId(947262)
                theTexts(309) = StringTable5.GetResourceId(933315)
                theTexts(302) = StringTable5.GetResourceId(933436)
                theTexts(45) = StringTable5.GetResourceId(442331)
                theTexts(295) = StringTable5.GetResourceId(459480)
                theTexts(11) = StringTable5.GetResourceId(459581)
                theTexts(161) = StringTable5.GetResourceId(459674)
                theTexts(47) = StringTable5.GetResourceId(459759)
                theTexts(28) = StringTable5.GetResourceId(618718)
                theTexts(144) = StringTable5.GetResourceId(459963)
                theTexts(12) = StringTable5.GetResourceId(460032)
                theTexts(20) = StringTable5.GetResourceId(933568)
                ' Slot 22 differs from case 22 here, while its neighbours 20, 145 and 46 keep case
                ' 22's arguments.
                theTexts(22) = StringTable5.GetResourceId(947379)
                theTexts(145) = StringTable5.GetResourceId(933821)
                theTexts(46) = StringTable5.GetResourceId(933930)
                theTexts(13) = StringTable5.GetResourceId(741950)
                theTexts(296) = StringTable5.GetResourceId(460609)
                theTexts(297) = StringTable5.GetResourceId(460702)
                theTexts(298) = StringTable5.GetResourceId(460799)
                theTexts(300) = StringTable5.GetResourceId(883970)
                theTexts(301) = StringTable5.GetResourceId(915543)
                theTexts(15) = StringTable5.GetResourceId(444752)
                theTexts(27) = StringTable5.GetResourceId(444853)
                theTexts(23) = StringTable5.GetResourceId(947525)
                theTexts(24) = StringTable5.GetResourceId(947648)
                theTexts(16) = StringTable5.GetResourceId(902756)
                theTexts(17) = StringTable5.GetResourceId(902825)
                theTexts(25) = StringTable5.GetResourceId(902904)
                ' Slots 157 and 158 get arguments that neither case 22 nor case 23 uses, so these
                ' two entries are specific to this screen.
                theTexts(157) = StringTable5.GetResourceId(926814)
                theTexts(158) = StringTable5.GetResourceId(926931)
                theTexts(153) = StringTable5.GetResourceId(947755)
                ' Slot 154 also departs from both other cases, and 155 on the next line does too.
                theTexts(154) = StringTable5.GetResourceId(934409)
                theTexts(155) = StringTable5.GetResourceId(927272)
                theTexts(159) = StringTable5.GetResourceId(947872)
                theTexts(290) = StringTable5.GetResourceId(485027)
                theTexts(18) = StringTable5.GetResourceId(903762)
                ' This is the last slot filled for this screen. After it, control leaves the
                ' Select block and the sub returns with all outputs set through the ByRef
                ' parameters.
                theTexts(19) = StringTable5.GetResourceId(903849)
        End Select

    End Sub

End Module
End Namespace
