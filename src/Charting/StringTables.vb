' Fills a caller-supplied string array, a title and an upper bound for one of three table numbers
' (245, 246 or 247), taking every value from StringTable5.GetResourceId. The caller passes its own
' variables by reference and reads them back after the call, since the module keeps no state of
' its own. Each known table gets a fresh array indexed 0 to 308 in which only some slots are
' filled, so callers must allow for Nothing entries. Any other table number leaves all three
' outputs exactly as the caller passed them.
Namespace Charting
Module StringTables

    ''' <summary>
    ''' All three outputs come back through ByRef arguments. For tables 245 to 247, strings is
    ''' replaced by a new array, so whatever the caller's variable held before is dropped rather
    ''' than merged. For any other tableId, title, upperBound and strings are not written at all, so
    ''' a caller that reads them must have set them beforehand or must check tableId first.
    ''' </summary>
    Public Sub LoadStringTable(ByRef tableId As Integer, ByRef title As String, ByRef upperBound As Integer, ByRef strings As String())
        ' Only 247, 246 and 245 have cases and there is no Case Else, so an unknown id returns
        ' silently with no error and no change to any output.
        Select Case tableId

            ' Table 247 fills 52 slots, the fewest of the three; of the slots the other two fill,
            ' it leaves out 5, 115, 123, 128 and 157.
            Case 247
                ' The same title lookup, 457693, is used by all three tables, so the title alone
                ' does not tell which table was loaded.
                title = StringTable5.GetResourceId(457693)
                ' upperBound is the highest valid index, not the element count: ReDim strings(308)
                ' creates 309 elements, 0 through 308.
                upperBound = 308
                ' ReDim without Preserve gives a new array with every element Nothing, so any
                ' index not assigned below stays Nothing, index 0 included. This holds for all
                ' three tables.
                ReDim strings(upperBound)

                ' Assignments are not in index order, and each index is written once per case, so
                ' their order has no effect on the result; a reordering or a new line must only
                ' avoid assigning the same index twice.
                strings(1) = StringTable5.GetResourceId(553608)
                strings(10) = StringTable5.GetResourceId(474846)
                strings(9) = StringTable5.GetResourceId(553756)
                strings(118) = StringTable5.GetResourceId(553886)
                strings(6) = StringTable5.GetResourceId(554030)
                strings(8) = StringTable5.GetResourceId(554166)
                strings(4) = StringTable5.GetResourceId(554300)
                strings(112) = StringTable5.GetResourceId(554407)
                ' Slots 291, 292 and 293 get the same lookups (544667, 554545, 554634) in all
                ' three tables; slot 294 matches 246 here but differs in 245.
                strings(291) = StringTable5.GetResourceId(544667)
                strings(292) = StringTable5.GetResourceId(554545)
                strings(293) = StringTable5.GetResourceId(554634)
                strings(294) = StringTable5.GetResourceId(554725)
                strings(306) = StringTable5.GetResourceId(554816)
                strings(307) = StringTable5.GetResourceId(554921)
                strings(308) = StringTable5.GetResourceId(555010)
                ' Slots 45, 295, 11, 161, 47, 28, 46, 12 and 13 use identical lookups in every
                ' table, so a change meant for all three has to be made in each case.
                strings(45) = StringTable5.GetResourceId(442331)
                strings(295) = StringTable5.GetResourceId(459480)
                strings(11) = StringTable5.GetResourceId(459581)
                strings(161) = StringTable5.GetResourceId(459674)
                strings(47) = StringTable5.GetResourceId(459759)
                strings(28) = StringTable5.GetResourceId(459848)
                strings(46) = StringTable5.GetResourceId(459963)
                strings(12) = StringTable5.GetResourceId(460032)
                ' Slots 20, 21 and 22 here use lookups that differ from the ones tables 246 and
                ' 245 share for these slots.
                strings(20) = StringTable5.GetResourceId(491869)
                strings(21) = StringTable5.GetResourceId(555127)
                strings(22) = StringTable5.GetResourceId(555236)
                strings(13) = StringTable5.GetResourceId(476697)
                ' Among 296 to 308, slots 299 and 302 to 305 are never assigned in any table, so
                ' they are always Nothing after a successful load.
                strings(296) = StringTable5.GetResourceId(555366)
                strings(297) = StringTable5.GetResourceId(555459)
                strings(298) = StringTable5.GetResourceId(555556)
                strings(300) = StringTable5.GetResourceId(555635)
                strings(301) = StringTable5.GetResourceId(555732)
                strings(15) = StringTable5.GetResourceId(444752)
                strings(27) = StringTable5.GetResourceId(444853)
                strings(23) = StringTable5.GetResourceId(555821)
                strings(24) = StringTable5.GetResourceId(555944)
                strings(26) = StringTable5.GetResourceId(445180)
                strings(16) = StringTable5.GetResourceId(445297)
                strings(17) = StringTable5.GetResourceId(445366)
                strings(25) = StringTable5.GetResourceId(445445)
                ' Slots 150 to 160 form a block whose lookups differ from table to table; here
                ' slot 157 is skipped and slot 151 is skipped in every table.
                strings(150) = StringTable5.GetResourceId(556051)
                strings(156) = StringTable5.GetResourceId(556166)
                strings(158) = StringTable5.GetResourceId(556273)
                strings(159) = StringTable5.GetResourceId(556360)
                strings(160) = StringTable5.GetResourceId(556445)
                strings(154) = StringTable5.GetResourceId(556540)
                strings(155) = StringTable5.GetResourceId(556649)
                strings(152) = StringTable5.GetResourceId(556758)
                strings(153) = StringTable5.GetResourceId(556869)
                strings(290) = StringTable5.GetResourceId(556956)
                ' Slots 18, 19 and 290 get the same three lookups in all three tables.
                strings(18) = StringTable5.GetResourceId(557075)
                strings(19) = StringTable5.GetResourceId(557164)
            ' Table 246 fills 54 slots: the 247 set plus slots 5 and 115.
            Case 246
                title = StringTable5.GetResourceId(457693)
                upperBound = 308
                ReDim strings(upperBound)

                strings(1) = StringTable5.GetResourceId(557322)
                strings(10) = StringTable5.GetResourceId(557470)
                strings(9) = StringTable5.GetResourceId(557622)
                strings(118) = StringTable5.GetResourceId(557754)
                strings(6) = StringTable5.GetResourceId(557898)
                strings(8) = StringTable5.GetResourceId(558032)
                strings(4) = StringTable5.GetResourceId(558190)
                ' Slot 5 is filled only by table 246, so it is Nothing after loading 247 or 245.
                strings(5) = StringTable5.GetResourceId(558301)
                strings(112) = StringTable5.GetResourceId(558449)
                strings(115) = StringTable5.GetResourceId(558597)
                strings(291) = StringTable5.GetResourceId(544667)
                strings(292) = StringTable5.GetResourceId(554545)
                strings(293) = StringTable5.GetResourceId(554634)
                strings(294) = StringTable5.GetResourceId(554725)
                strings(306) = StringTable5.GetResourceId(554816)
                strings(307) = StringTable5.GetResourceId(558710)
                strings(308) = StringTable5.GetResourceId(558819)
                strings(45) = StringTable5.GetResourceId(442331)
                strings(295) = StringTable5.GetResourceId(459480)
                strings(11) = StringTable5.GetResourceId(459581)
                strings(161) = StringTable5.GetResourceId(459674)
                strings(47) = StringTable5.GetResourceId(459759)
                strings(28) = StringTable5.GetResourceId(459848)
                strings(46) = StringTable5.GetResourceId(459963)
                strings(12) = StringTable5.GetResourceId(460032)
                ' From here through slot 22, tables 246 and 245 use the same lookups, which are
                ' the ones that set them apart from 247.
                strings(20) = StringTable5.GetResourceId(558924)
                strings(21) = StringTable5.GetResourceId(559054)
                strings(22) = StringTable5.GetResourceId(559163)
                strings(13) = StringTable5.GetResourceId(476697)
                strings(296) = StringTable5.GetResourceId(555366)
                strings(297) = StringTable5.GetResourceId(555459)
                strings(298) = StringTable5.GetResourceId(555556)
                strings(300) = StringTable5.GetResourceId(555635)
                strings(301) = StringTable5.GetResourceId(555732)
                ' Slots 15 and 27 match table 245 but not 247, while slots 23, 24 and 16 are
                ' specific to this table.
                strings(15) = StringTable5.GetResourceId(559313)
                strings(27) = StringTable5.GetResourceId(559416)
                strings(23) = StringTable5.GetResourceId(559515)
                strings(24) = StringTable5.GetResourceId(559638)
                strings(26) = StringTable5.GetResourceId(492860)
                strings(16) = StringTable5.GetResourceId(559745)
                strings(17) = StringTable5.GetResourceId(445366)
                strings(25) = StringTable5.GetResourceId(445445)
                strings(150) = StringTable5.GetResourceId(556051)
                strings(156) = StringTable5.GetResourceId(556166)
                strings(158) = StringTable5.GetResourceId(556273)
                strings(159) = StringTable5.GetResourceId(556360)
                strings(160) = StringTable5.GetResourceId(556445)
                ' Slots 154, 155, 152 and 153 use lookups of their own here, although slots 150 to
                ' 160 before them repeat table 247.
                strings(154) = StringTable5.GetResourceId(559816)
                strings(155) = StringTable5.GetResourceId(559925)
                strings(152) = StringTable5.GetResourceId(560034)
                strings(153) = StringTable5.GetResourceId(560141)
                strings(290) = StringTable5.GetResourceId(556956)
                strings(18) = StringTable5.GetResourceId(557075)
                strings(19) = StringTable5.GetResourceId(557164)
            ' Table 245 fills 56 slots, the most of the three: it adds 123, 128, 115 and 157 to
            ' the 247 set but does not fill slot 5.
            Case 245
                title = StringTable5.GetResourceId(457693)
                upperBound = 308
                ReDim strings(upperBound)

                strings(1) = StringTable5.GetResourceId(560248)
                strings(10) = StringTable5.GetResourceId(560404)
                strings(9) = StringTable5.GetResourceId(560556)
                strings(118) = StringTable5.GetResourceId(560688)
                ' Slots 123 and 128 are filled only by table 245.
                strings(123) = StringTable5.GetResourceId(560860)
                strings(128) = StringTable5.GetResourceId(561024)
                strings(6) = StringTable5.GetResourceId(561156)
                strings(8) = StringTable5.GetResourceId(561290)
                strings(4) = StringTable5.GetResourceId(561448)
                strings(112) = StringTable5.GetResourceId(561559)
                strings(115) = StringTable5.GetResourceId(561678)
                strings(291) = StringTable5.GetResourceId(544667)
                strings(292) = StringTable5.GetResourceId(554545)
                strings(293) = StringTable5.GetResourceId(554634)
                ' Slot 294 differs here from the lookup that tables 247 and 246 share; slots 306
                ' to 308 also get their own lookups.
                strings(294) = StringTable5.GetResourceId(561793)
                strings(306) = StringTable5.GetResourceId(561884)
                strings(307) = StringTable5.GetResourceId(561989)
                strings(308) = StringTable5.GetResourceId(562098)
                strings(45) = StringTable5.GetResourceId(442331)
                strings(295) = StringTable5.GetResourceId(459480)
                strings(11) = StringTable5.GetResourceId(459581)
                strings(161) = StringTable5.GetResourceId(459674)
                strings(47) = StringTable5.GetResourceId(459759)
                strings(28) = StringTable5.GetResourceId(459848)
                strings(46) = StringTable5.GetResourceId(459963)
                strings(12) = StringTable5.GetResourceId(460032)
                strings(20) = StringTable5.GetResourceId(558924)
                strings(21) = StringTable5.GetResourceId(559054)
                strings(22) = StringTable5.GetResourceId(559163)
                strings(13) = StringTable5.GetResourceId(476697)
                strings(296) = StringTable5.GetResourceId(555366)
                strings(297) = StringTable5.GetResourceId(555459)
                strings(298) = StringTable5.GetResourceId(555556)
                strings(300) = StringTable5.GetResourceId(555635)
                strings(301) = StringTable5.GetResourceId(555732)
                strings(15) = StringTable5.GetResourceId(559313)
                strings(27) = StringTable5.GetResourceId(559416)
                strings(23) = StringTable5.GetResourceId(562203)
                strings(24) = StringTable5.GetResourceId(562324)
                strings(26) = StringTable5.GetResourceId(445180)
                strings(16) = StringTable5.GetResourceId(445297)
                strings(17) = StringTable5.GetResourceId(445366)
                strings(25) = StringTable5.GetResourceId(445445)
                ' Unlike the other two, this table fills every slot from 152 to 160 in this block,
                ' including 157, each with its own lookup.
                strings(150) = StringTable5.GetResourceId(562429)
                strings(156) = StringTable5.GetResourceId(562544)
                strings(157) = StringTable5.GetResourceId(562649)
                strings(158) = StringTable5.GetResourceId(562754)
                strings(159) = StringTable5.GetResourceId(562841)
                strings(160) = StringTable5.GetResourceId(562926)
                strings(154) = StringTable5.GetResourceId(563023)
                strings(155) = StringTable5.GetResourceId(563132)
                strings(152) = StringTable5.GetResourceId(563241)
                strings(153) = StringTable5.GetResourceId(563348)
                ' The three cases end with the same three lookups as the others, so the tail of
                ' every table matches.
                strings(290) = StringTable5.GetResourceId(556956)
                strings(18) = StringTable5.GetResourceId(557075)
                strings(19) = StringTable5.GetResourceId(557164)
        End Select
    End Sub

End Module
End Namespace
