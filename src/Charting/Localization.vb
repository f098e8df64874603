' Fills a caption, an upper bound and a sparse array of strings for one of two numbered tables.
' Each entry is the value StringTable5.GetResourceId returns for a fixed number. The caller passes
' all four arguments by reference and reads the results back from them after the call. Only table
' ids 25 and 26 are handled. The two tables share the caption and many entries, and differ in some
' numbers, in which slots they fill and in their upper bound.
Namespace Charting
    Module Localization

        ''' <summary>
        ''' Results come back only through the ByRef arguments; tableId is read but never changed.
        ''' For an id other than 25 or 26 no case matches, so caption, upperBound and items keep
        ''' whatever the caller passed in.
        ''' </summary>
        Public Sub LoadStringTable(ByRef tableId As Integer, ByRef caption As String, ByRef upperBound As Integer, ByRef items() As String)
            Select Case tableId
                ' Table 25 spans slots 0 through 308, with slot 0 and many slots in between, such
                ' as 10 and 14, left unset.
                Case 25
                    ' Both tables use the same number for the caption, so both get the same
                    ' caption text.
                    caption = StringTable5.GetResourceId(457693)
                    ' upperBound is both returned to the caller and used as the array's last
                    ' index, so the array holds upperBound + 1 elements, 309 here.
                    upperBound = 308
                    ' ReDim without Preserve replaces the caller's array with a new one, so
                    ' earlier contents are lost and every slot not assigned below stays Nothing.
                    ' Callers walking 0 to upperBound must expect Nothing.
                    ReDim items(upperBound)
                    ' Assignment order has no effect: each line writes its own slot, and no slot
                    ' is written twice in this case.
                    items(1) = StringTable5.GetResourceId(948024)
                    items(3) = StringTable5.GetResourceId(948147)
                    items(2) = StringTable5.GetResourceId(948283)
                    items(4) = StringTable5.GetResourceId(948410)
                    items(5) = StringTable5.GetResourceId(948546)
                    items(6) = StringTable5.GetResourceId(948641)
                    items(7) = StringTable5.GetResourceId(948775)
                    items(8) = StringTable5.GetResourceId(948931)
                    items(9) = StringTable5.GetResourceId(949061)
                    ' Slots 163 and 164 are set only in table 25; table 26 leaves them Nothing.
                    items(163) = StringTable5.GetResourceId(949170)
                    items(164) = StringTable5.GetResourceId(949316)
                    ' Slots 291 to 294 are filled in both tables but from different numbers, so
                    ' their text can differ between the tables.
                    items(291) = StringTable5.GetResourceId(421752)
                    items(292) = StringTable5.GetResourceId(672527)
                    items(293) = StringTable5.GetResourceId(949417)
                    items(294) = StringTable5.GetResourceId(949508)
                    items(308) = StringTable5.GetResourceId(949595)
                    items(306) = StringTable5.GetResourceId(949684)
                    items(307) = StringTable5.GetResourceId(949763)
                    items(302) = StringTable5.GetResourceId(949882)
                    items(303) = StringTable5.GetResourceId(950009)
                    ' Many numbers from here on, such as 442331 for slot 45, recur unchanged at
                    ' the same slot in table 26, so those entries match across the tables.
                    items(45) = StringTable5.GetResourceId(442331)
                    items(295) = StringTable5.GetResourceId(459480)
                    ' Slot 11 takes a different number here than in table 26.
                    items(11) = StringTable5.GetResourceId(491774)
                    ' The number 459674 fills slot 161 here but slot 162 in table 26.
                    items(161) = StringTable5.GetResourceId(459674)
                    items(47) = StringTable5.GetResourceId(459759)
                    items(28) = StringTable5.GetResourceId(476199)
                    items(112) = StringTable5.GetResourceId(459963)
                    items(12) = StringTable5.GetResourceId(460032)
                    items(20) = StringTable5.GetResourceId(950141)
                    items(21) = StringTable5.GetResourceId(950291)
                    items(22) = StringTable5.GetResourceId(950421)
                    items(13) = StringTable5.GetResourceId(476697)
                    items(296) = StringTable5.GetResourceId(460609)
                    items(297) = StringTable5.GetResourceId(460702)
                    items(298) = StringTable5.GetResourceId(460799)
                    items(300) = StringTable5.GetResourceId(883970)
                    items(301) = StringTable5.GetResourceId(884067)
                    items(15) = StringTable5.GetResourceId(444752)
                    items(27) = StringTable5.GetResourceId(444853)
                    items(23) = StringTable5.GetResourceId(950575)
                    items(24) = StringTable5.GetResourceId(950698)
                    items(16) = StringTable5.GetResourceId(902756)
                    items(17) = StringTable5.GetResourceId(902825)
                    items(25) = StringTable5.GetResourceId(902904)
                    ' This table fills eight slots from 150 to 158, skipping 156; table 26 fills
                    ' only 150 to 154.
                    items(150) = StringTable5.GetResourceId(950805)
                    items(154) = StringTable5.GetResourceId(922298)
                    items(155) = StringTable5.GetResourceId(922407)
                    items(157) = StringTable5.GetResourceId(950922)
                    items(151) = StringTable5.GetResourceId(951062)
                    items(152) = StringTable5.GetResourceId(951159)
                    items(153) = StringTable5.GetResourceId(951266)
                    items(158) = StringTable5.GetResourceId(951373)
                    items(290) = StringTable5.GetResourceId(485027)
                    items(18) = StringTable5.GetResourceId(903762)
                    items(19) = StringTable5.GetResourceId(903849)
                ' Table 26 is one slot larger, bounds 0 to 309, and leaves slots 4, 7 to 10, 308
                ' and 309 unset.
                Case 26
                    caption = StringTable5.GetResourceId(457693)
                    upperBound = 309
                    ' As in table 25, the caller's array is replaced and every unassigned slot
                    ' stays Nothing.
                    ReDim items(upperBound)
                    items(1) = StringTable5.GetResourceId(951484)
                    items(3) = StringTable5.GetResourceId(951611)
                    ' Slot 5 is written ahead of slot 2, which is harmless because each slot is
                    ' written once.
                    items(5) = StringTable5.GetResourceId(920518)
                    items(2) = StringTable5.GetResourceId(951747)
                    items(307) = StringTable5.GetResourceId(951901)
                    items(6) = StringTable5.GetResourceId(952055)
                    items(306) = StringTable5.GetResourceId(952178)
                    items(291) = StringTable5.GetResourceId(458881)
                    items(292) = StringTable5.GetResourceId(905070)
                    items(293) = StringTable5.GetResourceId(905157)
                    items(294) = StringTable5.GetResourceId(905248)
                    ' Slots 304 and 305 are set only in this table, while 302, 303 and 308 are set
                    ' only in table 25.
                    items(305) = StringTable5.GetResourceId(952297)
                    items(304) = StringTable5.GetResourceId(921393)
                    items(45) = StringTable5.GetResourceId(442331)
                    items(295) = StringTable5.GetResourceId(459480)
                    items(11) = StringTable5.GetResourceId(459581)
                    items(162) = StringTable5.GetResourceId(459674)
                    items(47) = StringTable5.GetResourceId(459759)
                    items(28) = StringTable5.GetResourceId(476199)
                    items(112) = StringTable5.GetResourceId(459963)
                    items(12) = StringTable5.GetResourceId(460032)
                    items(20) = StringTable5.GetResourceId(952388)
                    items(21) = StringTable5.GetResourceId(952526)
                    items(22) = StringTable5.GetResourceId(952643)
                    items(13) = StringTable5.GetResourceId(911831)
                    items(296) = StringTable5.GetResourceId(460609)
                    items(297) = StringTable5.GetResourceId(460702)
                    items(298) = StringTable5.GetResourceId(460799)
                    items(300) = StringTable5.GetResourceId(883970)
                    items(301) = StringTable5.GetResourceId(884067)
                    items(15) = StringTable5.GetResourceId(444752)
                    items(27) = StringTable5.GetResourceId(444853)
                    items(23) = StringTable5.GetResourceId(952787)
                    items(24) = StringTable5.GetResourceId(952910)
                    items(16) = StringTable5.GetResourceId(902756)
                    items(17) = StringTable5.GetResourceId(902825)
                    items(25) = StringTable5.GetResourceId(902904)
                    ' Slots 150 to 154 mix numbers: 153 and 152 reuse nothing from table 25, and
                    ' none of the five match table 25's numbers for the same slot.
                    items(150) = StringTable5.GetResourceId(953017)
                    items(153) = StringTable5.GetResourceId(903127)
                    items(152) = StringTable5.GetResourceId(903236)
                    items(151) = StringTable5.GetResourceId(953165)
                    items(154) = StringTable5.GetResourceId(953317)
                    ' Slots 290, 18 and 19 end both tables with identical numbers, so their text
                    ' is shared.
                    items(290) = StringTable5.GetResourceId(485027)
                    items(18) = StringTable5.GetResourceId(903762)
                    items(19) = StringTable5.GetResourceId(903849)
            End Select
        End Sub

    End Module
End Namespace
