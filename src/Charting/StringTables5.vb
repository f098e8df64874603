' Fills the caller's title, upper-bound and item-array variables for a few numeric table ids,
' taking every string from StringTable5.GetResourceId. A single Select Case picks the table. Each
' branch sets the title and bound, then sizes the array to that bound and writes selected slots.
' Ids 235 to 238 share one layout and differ only in a few slots, chosen by two nested selects.
' Ids with no branch leave all three outputs exactly as the caller passed them.
Namespace Charting
Module StringTables5
    ''' <summary>
    ''' Results come back only through the ByRef parameters; tableId is read but never changed.
    ''' Callers should not assume the outputs were reset, because an id with no matching Case
    ''' returns the title, bound and array untouched. Items is treated as a sparse lookup: unfilled
    ''' slots, including slot 0 in every table, stay Nothing, so readers must check for Nothing
    ''' before using an entry.
    ''' </summary>
    Public Sub LoadStringTable(ByRef tableId As Integer, ByRef tableTitle As String, ByRef upperBound As Integer, ByRef items() As String)
        ' Only ids 124, 125 and 235 to 238 are handled, and there is no Case Else. Any other id
        ' returns with nothing assigned.
        Select Case tableId
            Case 124


                tableTitle = StringTable5.GetResourceId(835029)

                ' The bound is the highest usable index, not a count. With 54, the ReDim below
                ' makes 55 elements, indexes 0 through 54.
                upperBound = 54

                ' ReDim without Preserve throws away the caller's old array, so no stale entries
                ' carry over. In this table slots 0, 34 and 51 are never written and stay Nothing.
                ReDim items(upperBound)
                ' Every index in this branch is written exactly once, so the order of these
                ' assignments has no effect on the result.
                items(25) = StringTable5.GetResourceId(835058)
                items(1) = StringTable5.GetResourceId(835161)
                items(8) = StringTable5.GetResourceId(835238)
                items(11) = StringTable5.GetResourceId(835307)
                items(18) = StringTable5.GetResourceId(835382)
                items(54) = StringTable5.GetResourceId(835457)
                items(2) = StringTable5.GetResourceId(835568)
                items(9) = StringTable5.GetResourceId(835645)
                items(12) = StringTable5.GetResourceId(835714)
                items(19) = StringTable5.GetResourceId(835789)
                items(3) = StringTable5.GetResourceId(835864)
                items(10) = StringTable5.GetResourceId(835945)
                items(13) = StringTable5.GetResourceId(836016)
                items(20) = StringTable5.GetResourceId(836093)
                items(4) = StringTable5.GetResourceId(836170)
                items(14) = StringTable5.GetResourceId(836247)
                items(21) = StringTable5.GetResourceId(836328)
                items(53) = StringTable5.GetResourceId(836405)
                items(5) = StringTable5.GetResourceId(836518)
                items(15) = StringTable5.GetResourceId(836595)
                items(22) = StringTable5.GetResourceId(836676)
                items(6) = StringTable5.GetResourceId(836753)
                items(16) = StringTable5.GetResourceId(836830)
                items(23) = StringTable5.GetResourceId(836911)
                items(7) = StringTable5.GetResourceId(836988)
                items(17) = StringTable5.GetResourceId(837067)
                items(24) = StringTable5.GetResourceId(837150)
                items(26) = StringTable5.GetResourceId(837227)
                items(33) = StringTable5.GetResourceId(837348)
                items(40) = StringTable5.GetResourceId(837463)
                items(41) = StringTable5.GetResourceId(837552)
                items(42) = StringTable5.GetResourceId(837641)
                items(43) = StringTable5.GetResourceId(837734)
                items(44) = StringTable5.GetResourceId(837827)
                items(27) = StringTable5.GetResourceId(837932)
                items(46) = StringTable5.GetResourceId(838005)
                items(47) = StringTable5.GetResourceId(838086)
                items(48) = StringTable5.GetResourceId(838183)
                items(45) = StringTable5.GetResourceId(838254)
                items(49) = StringTable5.GetResourceId(838327)
                items(50) = StringTable5.GetResourceId(838428)
                items(36) = StringTable5.GetResourceId(838499)
                items(35) = StringTable5.GetResourceId(838584)
                items(52) = StringTable5.GetResourceId(838671)
                items(31) = StringTable5.GetResourceId(838784)
                items(28) = StringTable5.GetResourceId(838851)
                items(29) = StringTable5.GetResourceId(838981)
                items(32) = StringTable5.GetResourceId(839090)
                items(30) = StringTable5.GetResourceId(839185)
                ' Slot 37 gets the same GetResourceId argument here and in table 125, and slots 38
                ' and 39 follow it in both tables.
                items(37) = StringTable5.GetResourceId(600022)
                items(38) = StringTable5.GetResourceId(839266)
                items(39) = StringTable5.GetResourceId(839363)

            ' This table uses the same title argument as 124 but a different slot layout. Some
            ' arguments reused from 124 sit at other indexes; 835238, for example, is slot 8 there
            ' and slot 4 here. An index therefore means different things in the two tables.
            Case 125


                tableTitle = StringTable5.GetResourceId(835029)

                ' A bound of 55 gives 56 elements (0 to 55), and slot 55 is the highest one
                ' filled.
                upperBound = 55

                ' Many slots stay Nothing in this table: 0, 12, 14, 20, 26, 33 to 36, 40 to 45, 49
                ' and 50. Each of the others is written once.
                ReDim items(upperBound)
                items(15) = StringTable5.GetResourceId(839452)
                items(1) = StringTable5.GetResourceId(839569)
                items(4) = StringTable5.GetResourceId(835238)
                items(6) = StringTable5.GetResourceId(835307)
                items(9) = StringTable5.GetResourceId(835382)
                items(54) = StringTable5.GetResourceId(839642)
                items(2) = StringTable5.GetResourceId(839753)
                items(5) = StringTable5.GetResourceId(839828)
                items(7) = StringTable5.GetResourceId(835714)
                items(10) = StringTable5.GetResourceId(835789)
                items(3) = StringTable5.GetResourceId(839897)
                items(8) = StringTable5.GetResourceId(839972)
                items(11) = StringTable5.GetResourceId(840049)
                items(55) = StringTable5.GetResourceId(840126)
                items(16) = StringTable5.GetResourceId(840239)
                items(23) = StringTable5.GetResourceId(840358)
                items(17) = StringTable5.GetResourceId(840473)
                items(46) = StringTable5.GetResourceId(840546)
                items(47) = StringTable5.GetResourceId(840627)
                items(48) = StringTable5.GetResourceId(840724)
                items(27) = StringTable5.GetResourceId(840795)
                items(51) = StringTable5.GetResourceId(840868)
                items(52) = StringTable5.GetResourceId(840969)
                items(28) = StringTable5.GetResourceId(841040)
                items(29) = StringTable5.GetResourceId(841129)
                items(30) = StringTable5.GetResourceId(841218)
                items(31) = StringTable5.GetResourceId(841311)
                items(32) = StringTable5.GetResourceId(841404)
                items(25) = StringTable5.GetResourceId(838499)
                items(24) = StringTable5.GetResourceId(838584)
                items(53) = StringTable5.GetResourceId(841509)
                items(21) = StringTable5.GetResourceId(838784)
                items(18) = StringTable5.GetResourceId(841622)
                items(19) = StringTable5.GetResourceId(841752)
                items(22) = StringTable5.GetResourceId(841861)
                items(13) = StringTable5.GetResourceId(841956)
                items(37) = StringTable5.GetResourceId(600022)
                items(38) = StringTable5.GetResourceId(842037)
                items(39) = StringTable5.GetResourceId(842134)

            ' The four ids share the title, the 313-element array and most entries. Only the two
            ' nested selects below tell them apart, pairing 235 with 237 and 236 with 238.
            Case 235, 236, 237, 238


                tableTitle = StringTable5.GetResourceId(485387)

                ' With 312 the array covers indexes 0 to 312, but the highest slot written is 311,
                ' so slot 312 is always Nothing, like slot 0.
                upperBound = 312

                ReDim items(upperBound)
                ' The array has just been resized, so these variant-specific writes go into empty
                ' slots. None of the indexes used here is written again by the common assignments
                ' that follow.
                Select Case tableId
                    Case 235, 237
                        ' Ids 235 and 237 fill slots 4, 5 and 183, and leave 6, 7 and 182 as
                        ' Nothing.
                        items(4) = StringTable5.GetResourceId(842223)
                        items(5) = StringTable5.GetResourceId(842359)
                        items(307) = StringTable5.GetResourceId(842480)
                        items(311) = StringTable5.GetResourceId(842571)
                        items(294) = StringTable5.GetResourceId(721077)
                        items(183) = StringTable5.GetResourceId(842676)
                    ' Inside the outer branch this Else is reached only by 236 and 238. They fill
                    ' 6, 7 and 182 instead and use a different argument for slot 307. Slots 311
                    ' and 294 get the same arguments as the 235/237 path.
                    Case Else
                        items(6) = StringTable5.GetResourceId(842830)
                        items(7) = StringTable5.GetResourceId(842951)
                        items(307) = StringTable5.GetResourceId(843062)
                        items(311) = StringTable5.GetResourceId(842571)
                        items(294) = StringTable5.GetResourceId(721077)
                        items(182) = StringTable5.GetResourceId(843143)
                End Select
                ' Entries from here to the end, apart from the second nested select, are set for
                ' all four ids. None of their indexes overlaps the variant slots, so running these
                ' after the first select cannot overwrite a variant entry.
                items(1) = StringTable5.GetResourceId(843285)
                items(142) = StringTable5.GetResourceId(843406)
                items(9) = StringTable5.GetResourceId(843558)
                items(164) = StringTable5.GetResourceId(843690)
                items(2) = StringTable5.GetResourceId(843822)
                items(161) = StringTable5.GetResourceId(843947)
                items(162) = StringTable5.GetResourceId(844066)
                items(291) = StringTable5.GetResourceId(421752)
                items(292) = StringTable5.GetResourceId(672527)
                items(293) = StringTable5.GetResourceId(672616)
                items(310) = StringTable5.GetResourceId(844191)
                items(295) = StringTable5.GetResourceId(844298)
                items(3) = StringTable5.GetResourceId(844387)
                items(170) = StringTable5.GetResourceId(844474)
                items(10) = StringTable5.GetResourceId(844559)
                items(165) = StringTable5.GetResourceId(844638)
                items(166) = StringTable5.GetResourceId(844713)
                items(167) = StringTable5.GetResourceId(844794)
                items(168) = StringTable5.GetResourceId(844873)
                items(169) = StringTable5.GetResourceId(844948)
                items(171) = StringTable5.GetResourceId(845029)
                items(172) = StringTable5.GetResourceId(845106)
                items(173) = StringTable5.GetResourceId(845183)
                items(174) = StringTable5.GetResourceId(845260)
                items(175) = StringTable5.GetResourceId(845337)
                items(176) = StringTable5.GetResourceId(845412)
                items(177) = StringTable5.GetResourceId(845491)
                items(178) = StringTable5.GetResourceId(845566)
                items(179) = StringTable5.GetResourceId(845645)
                items(305) = StringTable5.GetResourceId(845718)
                items(306) = StringTable5.GetResourceId(845787)
                items(45) = StringTable5.GetResourceId(442331)
                items(163) = StringTable5.GetResourceId(845856)
                items(302) = StringTable5.GetResourceId(481327)
                items(303) = StringTable5.GetResourceId(622408)
                items(11) = StringTable5.GetResourceId(491774)
                items(184) = StringTable5.GetResourceId(459674)
                items(47) = StringTable5.GetResourceId(459759)
                items(28) = StringTable5.GetResourceId(459848)
                items(46) = StringTable5.GetResourceId(459963)
                items(12) = StringTable5.GetResourceId(460032)
                items(20) = StringTable5.GetResourceId(669342)
                items(22) = StringTable5.GetResourceId(846020)
                items(21) = StringTable5.GetResourceId(492126)
                items(143) = StringTable5.GetResourceId(846147)
                items(13) = StringTable5.GetResourceId(492322)
                items(296) = StringTable5.GetResourceId(444190)
                items(297) = StringTable5.GetResourceId(452971)
                items(298) = StringTable5.GetResourceId(565316)
                items(300) = StringTable5.GetResourceId(565395)
                items(301) = StringTable5.GetResourceId(622939)
                items(15) = StringTable5.GetResourceId(444752)
                items(27) = StringTable5.GetResourceId(444853)
                items(23) = StringTable5.GetResourceId(846250)
                items(24) = StringTable5.GetResourceId(846371)
                items(26) = StringTable5.GetResourceId(445180)
                items(16) = StringTable5.GetResourceId(445297)
                items(17) = StringTable5.GetResourceId(445366)
                items(25) = StringTable5.GetResourceId(445445)
                ' Slots 150 to 160 are shared except 152, 153, 159 and 160, which the next select
                ' fills depending on the variant.
                items(154) = StringTable5.GetResourceId(846476)
                items(151) = StringTable5.GetResourceId(846583)
                items(156) = StringTable5.GetResourceId(846666)
                items(157) = StringTable5.GetResourceId(846761)
                items(158) = StringTable5.GetResourceId(846852)
                items(150) = StringTable5.GetResourceId(846947)
                items(155) = StringTable5.GetResourceId(847064)
                ' This split repeats the pairing of the first one. 235 and 237 fill 152 and 153,
                ' while 236 and 238 fill 159 and 160, and the other pair's slots stay Nothing.
                Select Case tableId
                    Case 235, 237
                        items(152) = StringTable5.GetResourceId(847183)
                        items(153) = StringTable5.GetResourceId(847268)
                    Case Else
                        items(159) = StringTable5.GetResourceId(847353)
                        items(160) = StringTable5.GetResourceId(847438)
                End Select
                ' These are the last writes for this group. After them the array still has many
                ' unfilled slots, for example 0, 8, 14, 29 to 44, 48 to 141, 185 to 289, 299, 304,
                ' 308, 309 and 312, all Nothing.
                items(290) = StringTable5.GetResourceId(485027)
                items(18) = StringTable5.GetResourceId(485144)
                items(19) = StringTable5.GetResourceId(620687)

        End Select
    End Sub
End Module
End Namespace
