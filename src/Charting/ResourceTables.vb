' Fills a caller's caption, upper bound and sparse string array for one of four table numbers, 18
' through 21, by looking up numeric keys through StringTable5.GetResourceId. The single method
' LoadTable returns all three results through ByRef parameters instead of a return value, so the
' caller supplies variables and reads them back after the call. Each case sizes the array first
' and then writes selected slots, leaving the rest as Nothing, so consumers must expect gaps. Many
' slots reuse the same key across tables, so changing a key in one case may call for matching
' changes in the others.
Imports System.Math
Imports Microsoft.VisualBasic.PowerPacks
Namespace Charting
Module ResourceTables
    ''' <summary>
    ''' Results come back through caption, upperBound and entries; tableId is only read and never
    ''' reassigned, despite being ByRef. For a tableId outside 18 to 21 no Case matches and there is
    ''' no Case Else, so all three outputs keep whatever values the caller passed in, including an
    ''' unsized or Nothing entries array.
    ''' </summary>
    Public Sub LoadTable( _
            ByRef tableId As Integer, _
            ByRef caption As String, _
            ByRef upperBound As Integer, _
            ByRef entries As String() _
    )
        ' Cases 18 and 21 fill the same 53 indices up to 313, case 19 fills 46 indices up to 307,
        ' and case 20 fills 41 indices up to 306; the cases differ mostly in the keys chosen for
        ' low slots such as 1 to 6 and 20 to 24 and for 150 to 154.
        Select Case tableId
            Case 18
                ' All four cases use the same caption key, so every table here gets an identical
                ' caption string.
                caption = StringTable5.GetResourceId(457693)
                ' upperBound is the highest valid index, not a count: 313 yields 314 slots, 0
                ' through 313.
                upperBound = 313
                ' ReDim without Preserve allocates a fresh array of Nothing values and discards
                ' whatever the caller's array held, so it must run before any entry is assigned;
                ' slot 0 is never written in any case.
                ReDim entries(upperBound)
                ' Assignments are not in index order, but each index is written once per case, so
                ' reordering them does not change the result. Here 53 of 314 slots are filled and
                ' 261 stay Nothing.
                entries(1) = StringTable5.GetResourceId(934678)
                entries(3) = StringTable5.GetResourceId(934814)
                entries(307) = StringTable5.GetResourceId(934950)
                entries(5) = StringTable5.GetResourceId(900136)
                entries(2) = StringTable5.GetResourceId(935071)
                entries(313) = StringTable5.GetResourceId(935219)
                entries(306) = StringTable5.GetResourceId(935367)
                entries(8) = StringTable5.GetResourceId(921056)
                entries(310) = StringTable5.GetResourceId(935515)
                entries(6) = StringTable5.GetResourceId(935632)
                entries(308) = StringTable5.GetResourceId(935784)
                entries(312) = StringTable5.GetResourceId(935924)
                ' Slots 291 to 294 use one set of four keys in cases 18 and 21 and a different set
                ' in cases 19 and 20.
                entries(291) = StringTable5.GetResourceId(421752)
                entries(292) = StringTable5.GetResourceId(901287)
                entries(293) = StringTable5.GetResourceId(672616)
                entries(294) = StringTable5.GetResourceId(901402)
                entries(305) = StringTable5.GetResourceId(936045)
                entries(311) = StringTable5.GetResourceId(936150)
                entries(304) = StringTable5.GetResourceId(936292)
                entries(302) = StringTable5.GetResourceId(936409)
                ' From here on, slots 45, 295, 11, 162, 47, 28, 112 and 12, and later 296 to 298,
                ' 300, 301, 15, 27, 16, 17, 25, 153, 290, 18 and 19, use the same keys in all four
                ' cases.
                entries(45) = StringTable5.GetResourceId(442331)
                entries(295) = StringTable5.GetResourceId(459480)
                entries(11) = StringTable5.GetResourceId(459581)
                entries(162) = StringTable5.GetResourceId(459674)
                entries(47) = StringTable5.GetResourceId(459759)
                entries(28) = StringTable5.GetResourceId(476199)
                entries(112) = StringTable5.GetResourceId(459963)
                entries(12) = StringTable5.GetResourceId(460032)
                entries(20) = StringTable5.GetResourceId(936541)
                entries(21) = StringTable5.GetResourceId(936699)
                entries(22) = StringTable5.GetResourceId(936853)
                ' Slot 13 takes one key in cases 18 and 21 and another in cases 19 and 20, the
                ' same split as slots 291 to 294.
                entries(13) = StringTable5.GetResourceId(476697)
                entries(296) = StringTable5.GetResourceId(460609)
                entries(297) = StringTable5.GetResourceId(460702)
                entries(298) = StringTable5.GetResourceId(460799)
                entries(300) = StringTable5.GetResourceId(883970)
                entries(301) = StringTable5.GetResourceId(884067)
                entries(15) = StringTable5.GetResourceId(444752)
                entries(27) = StringTable5.GetResourceId(444853)
                entries(23) = StringTable5.GetResourceId(937011)
                entries(24) = StringTable5.GetResourceId(937134)
                entries(16) = StringTable5.GetResourceId(902756)
                entries(17) = StringTable5.GetResourceId(902825)
                entries(25) = StringTable5.GetResourceId(902904)
                entries(150) = StringTable5.GetResourceId(922168)
                entries(153) = StringTable5.GetResourceId(922298)
                entries(152) = StringTable5.GetResourceId(922407)
                entries(151) = StringTable5.GetResourceId(937241)
                entries(154) = StringTable5.GetResourceId(937375)
                ' Slot 309 is filled only in cases 18 and 21; slots 308 and 310 to 313 likewise
                ' exist only in those two 314-slot tables.
                entries(309) = StringTable5.GetResourceId(937500)
                entries(290) = StringTable5.GetResourceId(485027)
                entries(18) = StringTable5.GetResourceId(903762)
                entries(19) = StringTable5.GetResourceId(903849)
            ' Case 19 has 308 slots, 0 to 307, of which 46 are assigned; 307 is its highest filled
            ' index.
            Case 19
                caption = StringTable5.GetResourceId(457693)
                ' With the bound at 307, writing index 308 or above in this case would throw
                ' IndexOutOfRangeException, so slots copied from cases 18 or 21 must stay within
                ' this range.
                upperBound = 307
                ReDim entries(upperBound)
                entries(1) = StringTable5.GetResourceId(937642)
                entries(3) = StringTable5.GetResourceId(937769)
                entries(5) = StringTable5.GetResourceId(920518)
                entries(2) = StringTable5.GetResourceId(937905)
                entries(307) = StringTable5.GetResourceId(938053)
                entries(6) = StringTable5.GetResourceId(938203)
                entries(8) = StringTable5.GetResourceId(921056)
                entries(306) = StringTable5.GetResourceId(921169)
                entries(291) = StringTable5.GetResourceId(458881)
                entries(292) = StringTable5.GetResourceId(905070)
                entries(293) = StringTable5.GetResourceId(905157)
                entries(294) = StringTable5.GetResourceId(905248)
                entries(305) = StringTable5.GetResourceId(938292)
                entries(304) = StringTable5.GetResourceId(921393)
                entries(45) = StringTable5.GetResourceId(442331)
                entries(295) = StringTable5.GetResourceId(459480)
                entries(11) = StringTable5.GetResourceId(459581)
                entries(162) = StringTable5.GetResourceId(459674)
                entries(47) = StringTable5.GetResourceId(459759)
                entries(28) = StringTable5.GetResourceId(476199)
                entries(112) = StringTable5.GetResourceId(459963)
                entries(12) = StringTable5.GetResourceId(460032)
                entries(20) = StringTable5.GetResourceId(938377)
                entries(21) = StringTable5.GetResourceId(938515)
                entries(22) = StringTable5.GetResourceId(938632)
                entries(13) = StringTable5.GetResourceId(911831)
                entries(296) = StringTable5.GetResourceId(460609)
                entries(297) = StringTable5.GetResourceId(460702)
                entries(298) = StringTable5.GetResourceId(460799)
                entries(300) = StringTable5.GetResourceId(883970)
                entries(301) = StringTable5.GetResourceId(884067)
                entries(15) = StringTable5.GetResourceId(444752)
                entries(27) = StringTable5.GetResourceId(444853)
                entries(23) = StringTable5.GetResourceId(938770)
                entries(24) = StringTable5.GetResourceId(938893)
                entries(16) = StringTable5.GetResourceId(902756)
                entries(17) = StringTable5.GetResourceId(902825)
                entries(25) = StringTable5.GetResourceId(902904)
                entries(150) = StringTable5.GetResourceId(939000)
                entries(153) = StringTable5.GetResourceId(922298)
                entries(152) = StringTable5.GetResourceId(922407)
                entries(151) = StringTable5.GetResourceId(939142)
                entries(154) = StringTable5.GetResourceId(939294)
                entries(290) = StringTable5.GetResourceId(485027)
                entries(18) = StringTable5.GetResourceId(903762)
                entries(19) = StringTable5.GetResourceId(903849)
            ' Case 20 sizes the array to 308 slots like case 19 but fills only 41, leaving slots
            ' 6, 8, 154, 305 and 307 as Nothing even though they are in range and filled in the
            ' other three cases.
            Case 20
                caption = StringTable5.GetResourceId(457693)
                upperBound = 307
                ReDim entries(upperBound)
                entries(1) = StringTable5.GetResourceId(922801)
                entries(2) = StringTable5.GetResourceId(939405)
                entries(5) = StringTable5.GetResourceId(923056)
                entries(3) = StringTable5.GetResourceId(939541)
                ' Index 306 is the highest slot this case writes; slot 307 exists but stays
                ' Nothing.
                entries(306) = StringTable5.GetResourceId(923290)
                entries(291) = StringTable5.GetResourceId(458881)
                entries(292) = StringTable5.GetResourceId(905070)
                entries(293) = StringTable5.GetResourceId(905157)
                entries(294) = StringTable5.GetResourceId(905248)
                entries(304) = StringTable5.GetResourceId(923395)
                entries(45) = StringTable5.GetResourceId(442331)
                entries(295) = StringTable5.GetResourceId(459480)
                entries(11) = StringTable5.GetResourceId(459581)
                entries(162) = StringTable5.GetResourceId(459674)
                entries(47) = StringTable5.GetResourceId(459759)
                entries(28) = StringTable5.GetResourceId(476199)
                entries(112) = StringTable5.GetResourceId(459963)
                entries(12) = StringTable5.GetResourceId(460032)
                entries(20) = StringTable5.GetResourceId(923527)
                entries(21) = StringTable5.GetResourceId(923661)
                entries(22) = StringTable5.GetResourceId(923774)
                entries(13) = StringTable5.GetResourceId(911831)
                entries(296) = StringTable5.GetResourceId(460609)
                entries(297) = StringTable5.GetResourceId(460702)
                entries(298) = StringTable5.GetResourceId(460799)
                entries(300) = StringTable5.GetResourceId(883970)
                entries(301) = StringTable5.GetResourceId(884067)
                entries(15) = StringTable5.GetResourceId(444752)
                entries(27) = StringTable5.GetResourceId(444853)
                entries(23) = StringTable5.GetResourceId(923881)
                entries(24) = StringTable5.GetResourceId(924004)
                entries(16) = StringTable5.GetResourceId(902756)
                entries(17) = StringTable5.GetResourceId(902825)
                entries(25) = StringTable5.GetResourceId(902904)
                entries(150) = StringTable5.GetResourceId(939648)
                entries(153) = StringTable5.GetResourceId(922298)
                ' Slot 152 uses a key here that differs from the one shared by cases 18, 19 and
                ' 21.
                entries(152) = StringTable5.GetResourceId(924409)
                entries(151) = StringTable5.GetResourceId(924524)
                entries(290) = StringTable5.GetResourceId(485027)
                entries(18) = StringTable5.GetResourceId(903762)
                entries(19) = StringTable5.GetResourceId(903849)
            ' Case 21 repeats case 18's caption, bound and index set; its keys differ from case 18
            ' in slots 1, 2, 3, 5, 6, 20 to 24, 150, 151, 154 and 304 to 313, and slot 150 shares
            ' its key with case 19.
            Case 21
                caption = StringTable5.GetResourceId(457693)
                upperBound = 313
                ReDim entries(upperBound)
                entries(1) = StringTable5.GetResourceId(939790)
                entries(3) = StringTable5.GetResourceId(939926)
                entries(307) = StringTable5.GetResourceId(940062)
                entries(5) = StringTable5.GetResourceId(940183)
                entries(2) = StringTable5.GetResourceId(940308)
                entries(313) = StringTable5.GetResourceId(940456)
                entries(306) = StringTable5.GetResourceId(940606)
                entries(8) = StringTable5.GetResourceId(921056)
                entries(310) = StringTable5.GetResourceId(940733)
                entries(6) = StringTable5.GetResourceId(940830)
                entries(308) = StringTable5.GetResourceId(940984)
                entries(312) = StringTable5.GetResourceId(941124)
                entries(291) = StringTable5.GetResourceId(421752)
                entries(292) = StringTable5.GetResourceId(901287)
                entries(293) = StringTable5.GetResourceId(672616)
                entries(294) = StringTable5.GetResourceId(901402)
                entries(305) = StringTable5.GetResourceId(941245)
                entries(311) = StringTable5.GetResourceId(941330)
                entries(304) = StringTable5.GetResourceId(941451)
                entries(302) = StringTable5.GetResourceId(936409)
                entries(45) = StringTable5.GetResourceId(442331)
                entries(295) = StringTable5.GetResourceId(459480)
                entries(11) = StringTable5.GetResourceId(459581)
                entries(162) = StringTable5.GetResourceId(459674)
                entries(47) = StringTable5.GetResourceId(459759)
                entries(28) = StringTable5.GetResourceId(476199)
                entries(112) = StringTable5.GetResourceId(459963)
                entries(12) = StringTable5.GetResourceId(460032)
                entries(20) = StringTable5.GetResourceId(902074)
                entries(21) = StringTable5.GetResourceId(902232)
                entries(22) = StringTable5.GetResourceId(941568)
                entries(13) = StringTable5.GetResourceId(476697)
                entries(296) = StringTable5.GetResourceId(460609)
                entries(297) = StringTable5.GetResourceId(460702)
                entries(298) = StringTable5.GetResourceId(460799)
                entries(300) = StringTable5.GetResourceId(883970)
                entries(301) = StringTable5.GetResourceId(884067)
                entries(15) = StringTable5.GetResourceId(444752)
                entries(27) = StringTable5.GetResourceId(444853)
                entries(23) = StringTable5.GetResourceId(941706)
                entries(24) = StringTable5.GetResourceId(941829)
                entries(16) = StringTable5.GetResourceId(902756)
                entries(17) = StringTable5.GetResourceId(902825)
                entries(25) = StringTable5.GetResourceId(902904)
                entries(150) = StringTable5.GetResourceId(939000)
                entries(153) = StringTable5.GetResourceId(922298)
                entries(152) = StringTable5.GetResourceId(922407)
                entries(151) = StringTable5.GetResourceId(941936)
                entries(154) = StringTable5.GetResourceId(942070)
                ' Slot 309 closes the high range; after the three shared assignments below,
                ' control leaves the Select with caption, upperBound and entries all set.
                entries(309) = StringTable5.GetResourceId(942181)
                entries(290) = StringTable5.GetResourceId(485027)
                entries(18) = StringTable5.GetResourceId(903762)
                entries(19) = StringTable5.GetResourceId(903849)
        End Select
    End Sub
End Module
End Namespace
