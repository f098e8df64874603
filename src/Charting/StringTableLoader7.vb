' Fills a caller-supplied string table for one of six recognised kind codes (153, 154, 256, 257,
' 258 and 259), with every text looked up through StringTable5.GetResourceId. The caller passes
' its own title, upper bound and array variables by reference; a matching case overwrites all
' three, and an unmatched code leaves them as they were. Each case sets the bound first and then
' reallocates the array to it, so only the slots a case names hold text. Slots shared by every
' kind, such as 11 to 13, 45 to 47 and 290 to 295, get the same lookups in all cases.
Namespace Charting
''' <summary>
''' Module holding one procedure and no fields, so nothing carries over between calls; each call
''' reads only its arguments.
''' </summary>
Module StringTableLoader7
        ''' <summary>
        ''' The kind argument is only read, never assigned, even though it is passed by reference.
        ''' The title, lastIndex and texts arguments are outputs. Texts must be an array variable
        ''' the caller can let go of, because a matching case replaces it with a fresh array rather
        ''' than filling the existing one. After a match, callers should bound loops by lastIndex,
        ''' not by a constant, because the bound is 307 for some kinds and 308 for others.
        ''' </summary>
        Public Sub BuildStringTable(ByRef kind As Integer, ByRef title As String, ByRef lastIndex As Integer, ByRef texts As String())
            ' There is no Case Else, so a kind outside the six listed returns without touching
            ' title, lastIndex or texts. A caller that reuses variables across calls then still
            ' sees the previous kind's table, and a caller that starts from an unassigned array
            ' still has Nothing. Validate kind beforehand if that matters.
            Select Case kind
                ' ReDim without Preserve allocates lastIndex + 1 slots, 0 through 307, all
                ' starting as Nothing, so the caller's old contents are discarded. Slot 0 is never
                ' assigned, nor are gaps such as 14, 29 to 44, 48 to 149, 299, 303 and 304.
                ' Readers of the array must allow for Nothing there. This case fills the same
                ' slots with the same lookups as case 154, except for slots 1, 2, 3, 4 and 151. It
                ' is the only pair that sets slot 305, and it puts the lookup of 459674 into slot
                ' 163 and that of 566104 into slot 157.
                Case 259 : title = StringTable5.GetResourceId(457693) : lastIndex = 307 : ReDim texts(lastIndex) : _
                texts(1) = StringTable5.GetResourceId(563451) : texts(9) = StringTable5.GetResourceId(474846) : texts(8) = StringTable5.GetResourceId(563593) : _
                texts(7) = StringTable5.GetResourceId(563725) : texts(2) = StringTable5.GetResourceId(563869) : texts(4) = StringTable5.GetResourceId(475402) : _
                texts(5) = StringTable5.GetResourceId(475507) : texts(6) = StringTable5.GetResourceId(564003) : texts(3) = StringTable5.GetResourceId(564100) : _
                texts(305) = StringTable5.GetResourceId(564203) : texts(291) = StringTable5.GetResourceId(421752) : texts(292) = StringTable5.GetResourceId(564399) : _
                texts(293) = StringTable5.GetResourceId(564488) : texts(294) = StringTable5.GetResourceId(564579) : texts(306) = StringTable5.GetResourceId(564670) : _
                texts(307) = StringTable5.GetResourceId(564751) : texts(302) = StringTable5.GetResourceId(564868) : texts(45) = StringTable5.GetResourceId(442331) : _
                texts(295) = StringTable5.GetResourceId(459480) : texts(11) = StringTable5.GetResourceId(459581) : texts(163) = StringTable5.GetResourceId(459674) : _
                texts(47) = StringTable5.GetResourceId(459759) : texts(28) = StringTable5.GetResourceId(459848) : texts(46) = StringTable5.GetResourceId(459963) : _
                texts(12) = StringTable5.GetResourceId(460032) : texts(20) = StringTable5.GetResourceId(564945) : texts(21) = StringTable5.GetResourceId(565075) : _
                texts(22) = StringTable5.GetResourceId(565184) : texts(13) = StringTable5.GetResourceId(476697) : texts(296) = StringTable5.GetResourceId(444190) : _
                texts(297) = StringTable5.GetResourceId(452971) : texts(298) = StringTable5.GetResourceId(565316) : texts(300) = StringTable5.GetResourceId(565395) : _
                texts(301) = StringTable5.GetResourceId(565492) : texts(15) = StringTable5.GetResourceId(444752) : texts(27) = StringTable5.GetResourceId(444853) : _
                texts(23) = StringTable5.GetResourceId(565581) : texts(24) = StringTable5.GetResourceId(565704) : texts(26) = StringTable5.GetResourceId(445180) : _
                texts(16) = StringTable5.GetResourceId(445297) : texts(17) = StringTable5.GetResourceId(445366) : texts(25) = StringTable5.GetResourceId(445445) : _
                texts(156) = StringTable5.GetResourceId(565811) : texts(154) = StringTable5.GetResourceId(565918) : texts(155) = StringTable5.GetResourceId(566013) : _
                texts(157) = StringTable5.GetResourceId(566104) : texts(151) = StringTable5.GetResourceId(566199) : texts(152) = StringTable5.GetResourceId(566329) : _
                texts(153) = StringTable5.GetResourceId(566440) : texts(290) = StringTable5.GetResourceId(556956) : texts(18) = StringTable5.GetResourceId(557075) : _
                texts(19) = StringTable5.GetResourceId(557164)
                ' Bound 307, so slots 0 through 307 exist; slot 308 does not, and any consumer
                ' that reads 308 after this case gets an IndexOutOfRangeException. The same
                ' lookups used elsewhere land in different slots here: 459674 goes to slot 162
                ' instead of 163, and 566104 to slot 160 instead of 157. A consumer therefore
                ' cannot read a fixed slot number without knowing which kind built the table. This
                ' case and case 153 share slots 10, 20 to 24, 156, 158 to 160 and 302 to 307. They
                ' differ in slots 1 to 9, 152 to 154 and 296 to 301.
                Case 258 : title = StringTable5.GetResourceId(457693) : lastIndex = 307 : ReDim texts(lastIndex) : _
                texts(1) = StringTable5.GetResourceId(566527) : texts(9) = StringTable5.GetResourceId(566669) : texts(8) = StringTable5.GetResourceId(566821) : _
                texts(7) = StringTable5.GetResourceId(566953) : texts(2) = StringTable5.GetResourceId(567097) : texts(4) = StringTable5.GetResourceId(567224) : _
                texts(5) = StringTable5.GetResourceId(567376) : texts(10) = StringTable5.GetResourceId(567501) : texts(6) = StringTable5.GetResourceId(567614) : _
                texts(3) = StringTable5.GetResourceId(567711) : texts(291) = StringTable5.GetResourceId(421752) : texts(292) = StringTable5.GetResourceId(564399) : _
                texts(293) = StringTable5.GetResourceId(564488) : texts(294) = StringTable5.GetResourceId(564579) : texts(306) = StringTable5.GetResourceId(567816) : _
                texts(307) = StringTable5.GetResourceId(567915) : texts(302) = StringTable5.GetResourceId(568020) : texts(45) = StringTable5.GetResourceId(442331) : _
                texts(295) = StringTable5.GetResourceId(459480) : texts(11) = StringTable5.GetResourceId(459581) : texts(162) = StringTable5.GetResourceId(459674) : _
                texts(47) = StringTable5.GetResourceId(459759) : texts(28) = StringTable5.GetResourceId(459848) : texts(46) = StringTable5.GetResourceId(459963) : _
                texts(12) = StringTable5.GetResourceId(460032) : texts(20) = StringTable5.GetResourceId(568097) : texts(21) = StringTable5.GetResourceId(568227) : _
                texts(22) = StringTable5.GetResourceId(568336) : texts(13) = StringTable5.GetResourceId(476697) : texts(296) = StringTable5.GetResourceId(555366) : _
                texts(297) = StringTable5.GetResourceId(555459) : texts(298) = StringTable5.GetResourceId(555556) : texts(300) = StringTable5.GetResourceId(555635) : _
                texts(301) = StringTable5.GetResourceId(555732) : texts(15) = StringTable5.GetResourceId(444752) : texts(27) = StringTable5.GetResourceId(444853) : _
                texts(23) = StringTable5.GetResourceId(476869) : texts(24) = StringTable5.GetResourceId(476990) : texts(26) = StringTable5.GetResourceId(445180) : _
                texts(16) = StringTable5.GetResourceId(445297) : texts(17) = StringTable5.GetResourceId(445366) : texts(25) = StringTable5.GetResourceId(445445) : _
                texts(156) = StringTable5.GetResourceId(568490) : texts(158) = StringTable5.GetResourceId(568597) : texts(159) = StringTable5.GetResourceId(568684) : _
                texts(160) = StringTable5.GetResourceId(566104) : texts(154) = StringTable5.GetResourceId(568769) : texts(152) = StringTable5.GetResourceId(568872) : _
                texts(153) = StringTable5.GetResourceId(568989) : texts(290) = StringTable5.GetResourceId(556956) : texts(18) = StringTable5.GetResourceId(557075) : _
                texts(19) = StringTable5.GetResourceId(557164)
                ' Raises the bound to 308, so the new array has 309 slots and, unlike the 307
                ' cases, fills slot 308. Slots 296 to 301 use the same lookups as cases 257 and
                ' 258. The lookup of 459674 goes to slot 161 here, so one resource occupies slot
                ' 161, 162 or 163 depending on the kind. Slots 150, 155 and 158 to 160 are filled,
                ' but slots 151 and 157 are not. Any change that renumbers a slot in one case must
                ' be checked against every consumer of that slot.
                Case 256 : title = StringTable5.GetResourceId(457693) : lastIndex = 308 : ReDim texts(lastIndex) : _
                texts(1) = StringTable5.GetResourceId(569096) : texts(9) = StringTable5.GetResourceId(569240) : texts(8) = StringTable5.GetResourceId(569392) : _
                texts(7) = StringTable5.GetResourceId(569524) : texts(2) = StringTable5.GetResourceId(569668) : texts(3) = StringTable5.GetResourceId(569802) : _
                texts(4) = StringTable5.GetResourceId(569960) : texts(5) = StringTable5.GetResourceId(570071) : texts(10) = StringTable5.GetResourceId(570196) : _
                texts(6) = StringTable5.GetResourceId(570309) : texts(291) = StringTable5.GetResourceId(421752) : texts(292) = StringTable5.GetResourceId(564399) : _
                texts(293) = StringTable5.GetResourceId(564488) : texts(294) = StringTable5.GetResourceId(564579) : texts(306) = StringTable5.GetResourceId(570406) : _
                texts(307) = StringTable5.GetResourceId(570511) : texts(308) = StringTable5.GetResourceId(570620) : texts(302) = StringTable5.GetResourceId(570717) : _
                texts(45) = StringTable5.GetResourceId(442331) : texts(295) = StringTable5.GetResourceId(459480) : texts(11) = StringTable5.GetResourceId(459581) : _
                texts(161) = StringTable5.GetResourceId(459674) : texts(47) = StringTable5.GetResourceId(459759) : texts(28) = StringTable5.GetResourceId(459848) : _
                texts(46) = StringTable5.GetResourceId(459963) : texts(12) = StringTable5.GetResourceId(460032) : texts(20) = StringTable5.GetResourceId(570794) : _
                texts(21) = StringTable5.GetResourceId(570924) : texts(22) = StringTable5.GetResourceId(571033) : texts(13) = StringTable5.GetResourceId(476697) : _
                texts(296) = StringTable5.GetResourceId(555366) : texts(297) = StringTable5.GetResourceId(555459) : texts(298) = StringTable5.GetResourceId(555556) : _
                texts(300) = StringTable5.GetResourceId(555635) : texts(301) = StringTable5.GetResourceId(555732) : texts(15) = StringTable5.GetResourceId(444752) : _
                texts(27) = StringTable5.GetResourceId(444853) : texts(23) = StringTable5.GetResourceId(571185) : texts(24) = StringTable5.GetResourceId(571308) : _
                texts(26) = StringTable5.GetResourceId(445180) : texts(16) = StringTable5.GetResourceId(445297) : texts(17) = StringTable5.GetResourceId(445366) : _
                texts(25) = StringTable5.GetResourceId(445445) : texts(150) = StringTable5.GetResourceId(556051) : texts(156) = StringTable5.GetResourceId(556166) : _
                texts(158) = StringTable5.GetResourceId(556273) : texts(159) = StringTable5.GetResourceId(556360) : texts(160) = StringTable5.GetResourceId(556445) : _
                texts(154) = StringTable5.GetResourceId(571415) : texts(155) = StringTable5.GetResourceId(571524) : texts(152) = StringTable5.GetResourceId(571633) : _
                texts(153) = StringTable5.GetResourceId(571740) : texts(290) = StringTable5.GetResourceId(556956) : texts(18) = StringTable5.GetResourceId(557075) : _
                texts(19) = StringTable5.GetResourceId(557164)
                ' Shares bound 308 and most slot assignments with case 256. Slots 150, 156, 158 to
                ' 161, 302 and 306 use identical lookups in the two cases. This case leaves slot
                ' 10 unfilled, whereas case 256 sets it, so slot 10 stays Nothing after this kind.
                ' It also reuses the slot 7, 8 and 9 lookups of cases 259 and 154. Its slot 20 to
                ' 24 lookups differ from those of every other case.
                Case 257 : title = StringTable5.GetResourceId(457693) : lastIndex = 308 : ReDim texts(lastIndex) : _
                texts(1) = StringTable5.GetResourceId(571851) : texts(9) = StringTable5.GetResourceId(474846) : texts(8) = StringTable5.GetResourceId(563593) : _
                texts(7) = StringTable5.GetResourceId(563725) : texts(2) = StringTable5.GetResourceId(554030) : texts(3) = StringTable5.GetResourceId(554166) : _
                texts(4) = StringTable5.GetResourceId(554300) : texts(5) = StringTable5.GetResourceId(554407) : texts(6) = StringTable5.GetResourceId(571995) : _
                texts(291) = StringTable5.GetResourceId(421752) : texts(292) = StringTable5.GetResourceId(564399) : texts(293) = StringTable5.GetResourceId(564488) : _
                texts(294) = StringTable5.GetResourceId(564579) : texts(306) = StringTable5.GetResourceId(570406) : texts(307) = StringTable5.GetResourceId(572092) : _
                texts(308) = StringTable5.GetResourceId(572181) : texts(302) = StringTable5.GetResourceId(570717) : texts(45) = StringTable5.GetResourceId(442331) : _
                texts(295) = StringTable5.GetResourceId(459480) : texts(11) = StringTable5.GetResourceId(459581) : texts(161) = StringTable5.GetResourceId(459674) : _
                texts(47) = StringTable5.GetResourceId(459759) : texts(28) = StringTable5.GetResourceId(459848) : texts(46) = StringTable5.GetResourceId(459963) : _
                texts(12) = StringTable5.GetResourceId(460032) : texts(20) = StringTable5.GetResourceId(491869) : texts(21) = StringTable5.GetResourceId(555127) : _
                texts(22) = StringTable5.GetResourceId(572298) : texts(13) = StringTable5.GetResourceId(476697) : texts(296) = StringTable5.GetResourceId(555366) : _
                texts(297) = StringTable5.GetResourceId(555459) : texts(298) = StringTable5.GetResourceId(555556) : texts(300) = StringTable5.GetResourceId(555635) : _
                texts(301) = StringTable5.GetResourceId(555732) : texts(15) = StringTable5.GetResourceId(444752) : texts(27) = StringTable5.GetResourceId(444853) : _
                texts(23) = StringTable5.GetResourceId(555821) : texts(24) = StringTable5.GetResourceId(555944) : texts(26) = StringTable5.GetResourceId(445180) : _
                texts(16) = StringTable5.GetResourceId(445297) : texts(17) = StringTable5.GetResourceId(445366) : texts(25) = StringTable5.GetResourceId(445445) : _
                texts(150) = StringTable5.GetResourceId(556051) : texts(156) = StringTable5.GetResourceId(556166) : texts(158) = StringTable5.GetResourceId(556273) : _
                texts(159) = StringTable5.GetResourceId(556360) : texts(160) = StringTable5.GetResourceId(556445) : texts(154) = StringTable5.GetResourceId(572428) : _
                texts(155) = StringTable5.GetResourceId(572537) : texts(152) = StringTable5.GetResourceId(572646) : texts(153) = StringTable5.GetResourceId(572757) : _
                texts(290) = StringTable5.GetResourceId(556956) : texts(18) = StringTable5.GetResourceId(557075) : texts(19) = StringTable5.GetResourceId(557164)
                ' A near twin of case 258 in the slots it fills. Both use bound 307, both put
                ' 459674 into slot 162, and both fill 10, 156 and 158 to 160 with the same
                ' lookups. The difference is in the slot 296 to 301 group, which takes its lookups
                ' from cases 259 and 154 instead of 258. Slots 1 to 9 (except 10) and 152 to 154
                ' also get their own values. Keeping the slot layout identical to case 258 lets
                ' one consumer read both kinds by the same slot numbers.
                Case 153 : title = StringTable5.GetResourceId(457693) : lastIndex = 307 : ReDim texts(lastIndex) : _
                texts(1) = StringTable5.GetResourceId(572844) : texts(9) = StringTable5.GetResourceId(572986) : texts(8) = StringTable5.GetResourceId(573138) : _
                texts(7) = StringTable5.GetResourceId(573270) : texts(2) = StringTable5.GetResourceId(573414) : texts(4) = StringTable5.GetResourceId(573531) : _
                texts(5) = StringTable5.GetResourceId(573687) : texts(10) = StringTable5.GetResourceId(567501) : texts(6) = StringTable5.GetResourceId(573812) : _
                texts(3) = StringTable5.GetResourceId(573909) : texts(291) = StringTable5.GetResourceId(421752) : texts(292) = StringTable5.GetResourceId(564399) : _
                texts(293) = StringTable5.GetResourceId(564488) : texts(294) = StringTable5.GetResourceId(564579) : texts(306) = StringTable5.GetResourceId(567816) : _
                texts(307) = StringTable5.GetResourceId(567915) : texts(302) = StringTable5.GetResourceId(568020) : texts(45) = StringTable5.GetResourceId(442331) : _
                texts(295) = StringTable5.GetResourceId(459480) : texts(11) = StringTable5.GetResourceId(459581) : texts(162) = StringTable5.GetResourceId(459674) : _
                texts(47) = StringTable5.GetResourceId(459759) : texts(28) = StringTable5.GetResourceId(459848) : texts(46) = StringTable5.GetResourceId(459963) : _
                texts(12) = StringTable5.GetResourceId(460032) : texts(20) = StringTable5.GetResourceId(568097) : texts(21) = StringTable5.GetResourceId(568227) : _
                texts(22) = StringTable5.GetResourceId(568336) : texts(13) = StringTable5.GetResourceId(476697) : texts(296) = StringTable5.GetResourceId(444190) : _
                texts(297) = StringTable5.GetResourceId(452971) : texts(298) = StringTable5.GetResourceId(565316) : texts(300) = StringTable5.GetResourceId(565395) : _
                texts(301) = StringTable5.GetResourceId(565492) : texts(15) = StringTable5.GetResourceId(444752) : texts(27) = StringTable5.GetResourceId(444853) : _
                texts(23) = StringTable5.GetResourceId(476869) : texts(24) = StringTable5.GetResourceId(476990) : texts(26) = StringTable5.GetResourceId(445180) : _
                texts(16) = StringTable5.GetResourceId(445297) : texts(17) = StringTable5.GetResourceId(445366) : texts(25) = StringTable5.GetResourceId(445445) : _
                texts(156) = StringTable5.GetResourceId(568490) : texts(158) = StringTable5.GetResourceId(568597) : texts(159) = StringTable5.GetResourceId(568684) : _
                texts(160) = StringTable5.GetResourceId(566104) : texts(154) = StringTable5.GetResourceId(574014) : texts(152) = StringTable5.GetResourceId(574133) : _
                texts(153) = StringTable5.GetResourceId(574250) : texts(290) = StringTable5.GetResourceId(556956) : texts(18) = StringTable5.GetResourceId(557075) : _
                texts(19) = StringTable5.GetResourceId(557164)
                ' Uses the same slot layout as case 259: bound 307, slot 305 filled, 459674 in
                ' slot 163, and slots 151, 155 and 157 filled. Only slots 1, 2, 3, 4 and 151
                ' receive different lookups from case 259. A change to any other slot here will
                ' usually need the same change in case 259 to keep the two kinds consistent. After
                ' this case returns, lastIndex is 307 and the array holds slots 0 through 307.
                Case 154 : title = StringTable5.GetResourceId(457693) : lastIndex = 307 : ReDim texts(lastIndex) : _
                texts(1) = StringTable5.GetResourceId(574357) : texts(9) = StringTable5.GetResourceId(474846) : texts(8) = StringTable5.GetResourceId(563593) : _
                texts(7) = StringTable5.GetResourceId(563725) : texts(2) = StringTable5.GetResourceId(574499) : texts(4) = StringTable5.GetResourceId(574622) : _
                texts(5) = StringTable5.GetResourceId(475507) : texts(6) = StringTable5.GetResourceId(564003) : texts(3) = StringTable5.GetResourceId(574727) : _
                texts(305) = StringTable5.GetResourceId(564203) : texts(291) = StringTable5.GetResourceId(421752) : texts(292) = StringTable5.GetResourceId(564399) : _
                texts(293) = StringTable5.GetResourceId(564488) : texts(294) = StringTable5.GetResourceId(564579) : texts(306) = StringTable5.GetResourceId(564670) : _
                texts(307) = StringTable5.GetResourceId(564751) : texts(302) = StringTable5.GetResourceId(564868) : texts(45) = StringTable5.GetResourceId(442331) : _
                texts(295) = StringTable5.GetResourceId(459480) : texts(11) = StringTable5.GetResourceId(459581) : texts(163) = StringTable5.GetResourceId(459674) : _
                texts(47) = StringTable5.GetResourceId(459759) : texts(28) = StringTable5.GetResourceId(459848) : texts(46) = StringTable5.GetResourceId(459963) : _
                texts(12) = StringTable5.GetResourceId(460032) : texts(20) = StringTable5.GetResourceId(564945) : texts(21) = StringTable5.GetResourceId(565075) : _
                texts(22) = StringTable5.GetResourceId(565184) : texts(13) = StringTable5.GetResourceId(476697) : texts(296) = StringTable5.GetResourceId(444190) : _
                texts(297) = StringTable5.GetResourceId(452971) : texts(298) = StringTable5.GetResourceId(565316) : texts(300) = StringTable5.GetResourceId(565395) : _
                texts(301) = StringTable5.GetResourceId(565492) : texts(15) = StringTable5.GetResourceId(444752) : texts(27) = StringTable5.GetResourceId(444853) : _
                texts(23) = StringTable5.GetResourceId(565581) : texts(24) = StringTable5.GetResourceId(565704) : texts(26) = StringTable5.GetResourceId(445180) : _
                texts(16) = StringTable5.GetResourceId(445297) : texts(17) = StringTable5.GetResourceId(445366) : texts(25) = StringTable5.GetResourceId(445445) : _
                texts(156) = StringTable5.GetResourceId(565811) : texts(154) = StringTable5.GetResourceId(565918) : texts(155) = StringTable5.GetResourceId(566013) : _
                texts(157) = StringTable5.GetResourceId(566104) : texts(151) = StringTable5.GetResourceId(574830) : texts(152) = StringTable5.GetResourceId(566329) : _
                texts(153) = StringTable5.GetResourceId(566440) : texts(290) = StringTable5.GetResourceId(556956) : texts(18) = StringTable5.GetResourceId(557075) : _
                texts(19) = StringTable5.GetResourceId(557164)
            End Select
        End Sub
End Module
End Namespace
