' Fills a caller-supplied title, slot count and sparse name array for one of a small set of
' numeric table identifiers. LoadTable branches on the identifier. Each populated branch sets the
' title and count, resizes the array to that count, then writes strings returned by
' StringTable5.GetResourceId into chosen index positions. Results flow back only through the ByRef
' parameters, so the caller owns the variables and reads them after the call. Identifiers 295 and
' 296 share their title key and many per-slot keys, while 291 uses mostly its own keys.
Namespace Charting
    Module MessageTable
        ''' <summary>
        ''' Outputs come back through ByRef arguments rather than a return value; tableId is also
        ''' ByRef but is only read. For identifiers with no populated branch, title, count and names
        ''' are left exactly as they were passed in. A reused variable can therefore still hold data
        ''' from an earlier call, so callers must not assume the outputs were refreshed.
        ''' </summary>
        Public Sub LoadTable(ByRef tableId As Integer, ByRef title As String, ByRef count As Integer, ByRef names() As String)
            ' There is no Case Else, so any identifier other than 291, 295 and 296 falls through
            ' without touching the outputs.
            Select Case tableId
                Case 291

                    ' Table 291 takes its title from a key of its own, unlike 295 and 296, which
                    ' share one title key.
                    title = StringTable5.GetResourceId(596637)
                    ' Count is the array's upper bound, not the number of filled entries. The
                    ' highest slot written in any branch is 301, so slots 302 to 310 are never
                    ' filled.
                    count = 310
                    ' ReDim without Preserve discards whatever the caller's array held and creates
                    ' bounds 0 to 310, which is 311 elements. Slot 0 and every slot not assigned
                    ' below stay Nothing. Readers must treat a Nothing entry as an absent name
                    ' rather than assume the data is contiguous.
                    ReDim names(count)
                    ' Slots are written in no numeric order. Each index is assigned at most once
                    ' per branch, so the order of these statements does not change the result.
                    ' Entries can be reordered or added as long as each index stays within 0 to
                    ' count.
                    names(1) = StringTable5.GetResourceId(596690)
                    names(9) = StringTable5.GetResourceId(557470)
                    names(8) = StringTable5.GetResourceId(596807)
                    names(6) = StringTable5.GetResourceId(596941)
                    names(117) = StringTable5.GetResourceId(597085)
                    names(118) = StringTable5.GetResourceId(597227)
                    names(3) = StringTable5.GetResourceId(597359)
                    names(2) = StringTable5.GetResourceId(597468)
                    names(165) = StringTable5.GetResourceId(597593)
                    names(4) = StringTable5.GetResourceId(597714)
                    names(5) = StringTable5.GetResourceId(597866)
                    names(7) = StringTable5.GetResourceId(597989)
                    names(166) = StringTable5.GetResourceId(598110)
                    names(167) = StringTable5.GetResourceId(598195)
                    ' Slot 169 is filled in all three populated branches, each with a different
                    ' key, so the same position holds a table-specific string whichever table was
                    ' loaded.
                    names(169) = StringTable5.GetResourceId(459053)
                    names(168) = StringTable5.GetResourceId(598284)
                    names(170) = StringTable5.GetResourceId(598375)
                    ' Slot 211 is filled here and in table 295 but not in 296, so reading it after
                    ' loading 296 yields Nothing.
                    names(211) = StringTable5.GetResourceId(598484)
                    names(171) = StringTable5.GetResourceId(598595)
                    ' Slot 189 is assigned only in this branch; tables 295 and 296 leave it
                    ' Nothing.
                    names(189) = StringTable5.GetResourceId(598704)
                    names(11) = StringTable5.GetResourceId(598781)
                    names(163) = StringTable5.GetResourceId(598874)
                    names(47) = StringTable5.GetResourceId(598959)
                    names(28) = StringTable5.GetResourceId(599048)
                    names(112) = StringTable5.GetResourceId(599165)
                    names(12) = StringTable5.GetResourceId(599234)
                    names(20) = StringTable5.GetResourceId(599311)
                    names(46) = StringTable5.GetResourceId(599412)
                    names(162) = StringTable5.GetResourceId(599515)
                    names(21) = StringTable5.GetResourceId(599622)
                    names(22) = StringTable5.GetResourceId(599725)
                    names(161) = StringTable5.GetResourceId(599830)
                    names(13) = StringTable5.GetResourceId(599939)
                    ' The run of slots from 296 to 301 skips 299. No branch assigns 299, so it
                    ' always remains Nothing after a populated load.
                    names(296) = StringTable5.GetResourceId(600022)
                    names(297) = StringTable5.GetResourceId(600115)
                    names(298) = StringTable5.GetResourceId(600212)
                    names(300) = StringTable5.GetResourceId(600291)
                    names(212) = StringTable5.GetResourceId(600388)
                    names(213) = StringTable5.GetResourceId(600487)
                    names(301) = StringTable5.GetResourceId(600566)
                    names(15) = StringTable5.GetResourceId(600655)
                    names(27) = StringTable5.GetResourceId(600756)
                    names(23) = StringTable5.GetResourceId(600853)
                    names(24) = StringTable5.GetResourceId(600976)
                    names(26) = StringTable5.GetResourceId(601083)
                    names(16) = StringTable5.GetResourceId(601200)
                    names(17) = StringTable5.GetResourceId(601269)
                    names(25) = StringTable5.GetResourceId(601348)
                    names(150) = StringTable5.GetResourceId(601437)
                    names(152) = StringTable5.GetResourceId(601544)
                    names(153) = StringTable5.GetResourceId(601649)
                    names(158) = StringTable5.GetResourceId(601754)
                    names(151) = StringTable5.GetResourceId(601849)
                    names(159) = StringTable5.GetResourceId(601940)
                    names(155) = StringTable5.GetResourceId(602037)
                    names(154) = StringTable5.GetResourceId(602144)
                    names(156) = StringTable5.GetResourceId(602255)
                    names(157) = StringTable5.GetResourceId(602374)
                    names(290) = StringTable5.GetResourceId(602487)
                    names(18) = StringTable5.GetResourceId(602604)
                    names(19) = StringTable5.GetResourceId(602691)

                ' Table 295 uses the same count and array shape as 291 but fills a different set
                ' of slots. Compared with 291 it adds slots 10, 45, 199, 200, 214 and 295 and
                ' omits slot 189.
                Case 295
                    ' This title key is the same one table 296 uses, so both tables report an
                    ' identical title and differ only in their slot contents.
                    title = StringTable5.GetResourceId(457693)
                    count = 310
                    ReDim names(count)
                    names(1) = StringTable5.GetResourceId(602847)
                    names(9) = StringTable5.GetResourceId(602968)
                    names(8) = StringTable5.GetResourceId(603120)
                    names(6) = StringTable5.GetResourceId(603254)
                    names(117) = StringTable5.GetResourceId(603398)
                    names(118) = StringTable5.GetResourceId(603540)
                    names(3) = StringTable5.GetResourceId(603672)
                    names(4) = StringTable5.GetResourceId(603787)
                    names(2) = StringTable5.GetResourceId(603933)
                    names(165) = StringTable5.GetResourceId(604058)
                    names(5) = StringTable5.GetResourceId(604181)
                    names(162) = StringTable5.GetResourceId(604304)
                    names(10) = StringTable5.GetResourceId(604436)
                    names(7) = StringTable5.GetResourceId(604559)
                    ' Key 598110 is the one table 291 stores at slot 166; here it lands at slot
                    ' 199. The same string can therefore sit at different indices in different
                    ' tables.
                    names(199) = StringTable5.GetResourceId(598110)
                    names(200) = StringTable5.GetResourceId(604680)
                    names(169) = StringTable5.GetResourceId(604769)
                    names(168) = StringTable5.GetResourceId(604860)
                    names(170) = StringTable5.GetResourceId(604951)
                    names(211) = StringTable5.GetResourceId(605060)
                    names(212) = StringTable5.GetResourceId(605185)
                    names(171) = StringTable5.GetResourceId(605296)
                    names(161) = StringTable5.GetResourceId(605405)
                    ' Many keys from here on recur unchanged in the 296 branch. Each branch
                    ' carries its own call, so editing a key in one branch does not change the
                    ' other.
                    names(45) = StringTable5.GetResourceId(442331)
                    names(295) = StringTable5.GetResourceId(459480)
                    names(11) = StringTable5.GetResourceId(459581)
                    names(163) = StringTable5.GetResourceId(459674)
                    names(47) = StringTable5.GetResourceId(459759)
                    names(28) = StringTable5.GetResourceId(476199)
                    names(112) = StringTable5.GetResourceId(459963)
                    names(12) = StringTable5.GetResourceId(460032)
                    names(20) = StringTable5.GetResourceId(605482)
                    names(46) = StringTable5.GetResourceId(605583)
                    names(167) = StringTable5.GetResourceId(605672)
                    names(21) = StringTable5.GetResourceId(605799)
                    names(22) = StringTable5.GetResourceId(605902)
                    names(166) = StringTable5.GetResourceId(605993)
                    names(13) = StringTable5.GetResourceId(606123)
                    names(296) = StringTable5.GetResourceId(444190)
                    names(297) = StringTable5.GetResourceId(452971)
                    names(298) = StringTable5.GetResourceId(565316)
                    names(300) = StringTable5.GetResourceId(565395)
                    names(213) = StringTable5.GetResourceId(606206)
                    names(214) = StringTable5.GetResourceId(606305)
                    names(301) = StringTable5.GetResourceId(606384)
                    names(15) = StringTable5.GetResourceId(444752)
                    names(27) = StringTable5.GetResourceId(444853)
                    names(23) = StringTable5.GetResourceId(606473)
                    names(24) = StringTable5.GetResourceId(606596)
                    names(26) = StringTable5.GetResourceId(445180)
                    names(16) = StringTable5.GetResourceId(445297)
                    names(17) = StringTable5.GetResourceId(445366)
                    names(25) = StringTable5.GetResourceId(445445)
                    names(150) = StringTable5.GetResourceId(606703)
                    names(152) = StringTable5.GetResourceId(606810)
                    names(153) = StringTable5.GetResourceId(606915)
                    names(158) = StringTable5.GetResourceId(607020)
                    names(151) = StringTable5.GetResourceId(607115)
                    names(159) = StringTable5.GetResourceId(607206)
                    names(156) = StringTable5.GetResourceId(607303)
                    names(155) = StringTable5.GetResourceId(607408)
                    names(154) = StringTable5.GetResourceId(607521)
                    names(157) = StringTable5.GetResourceId(607632)
                    names(290) = StringTable5.GetResourceId(556956)
                    names(18) = StringTable5.GetResourceId(557075)
                    names(19) = StringTable5.GetResourceId(557164)

                ' Identifiers 292, 293 and 294 are matched explicitly, but the branch is empty.
                ' They behave like an unknown identifier: no output is assigned and the caller's
                ' values persist. Because Select Case stops at the first matching branch, these
                ' identifiers never reach the 296 branch below.
                Case 292, 293, 294
                ' Table 296 fills the same slot set as 295 minus slot 211. Some of its keys are
                ' reused from 295 and others are replaced.
                Case 296
                    title = StringTable5.GetResourceId(457693)
                    count = 310
                    ReDim names(count)
                    ' Slot 1 uses the same key as table 295, while most of the following low slots
                    ' switch to keys specific to this table.
                    names(1) = StringTable5.GetResourceId(602847)
                    names(9) = StringTable5.GetResourceId(607745)
                    names(8) = StringTable5.GetResourceId(607897)
                    names(6) = StringTable5.GetResourceId(608031)
                    names(117) = StringTable5.GetResourceId(608175)
                    names(118) = StringTable5.GetResourceId(608317)
                    names(3) = StringTable5.GetResourceId(608449)
                    names(4) = StringTable5.GetResourceId(608579)
                    names(2) = StringTable5.GetResourceId(608725)
                    names(165) = StringTable5.GetResourceId(608850)
                    names(5) = StringTable5.GetResourceId(608973)
                    names(162) = StringTable5.GetResourceId(609096)
                    names(10) = StringTable5.GetResourceId(609228)
                    names(7) = StringTable5.GetResourceId(609351)
                    ' Slot 199 gets a new key here instead of the key that 295 shares with table
                    ' 291's slot 166.
                    names(199) = StringTable5.GetResourceId(609472)
                    names(200) = StringTable5.GetResourceId(609557)
                    names(169) = StringTable5.GetResourceId(609646)
                    names(168) = StringTable5.GetResourceId(609737)
                    names(170) = StringTable5.GetResourceId(609828)
                    ' Slot 212 is written without slot 211 beside it, unlike in tables 291 and
                    ' 295.
                    names(212) = StringTable5.GetResourceId(609919)
                    names(171) = StringTable5.GetResourceId(610030)
                    names(161) = StringTable5.GetResourceId(610139)
                    names(45) = StringTable5.GetResourceId(442331)
                    names(295) = StringTable5.GetResourceId(459480)
                    names(11) = StringTable5.GetResourceId(459581)
                    names(163) = StringTable5.GetResourceId(459674)
                    names(47) = StringTable5.GetResourceId(459759)
                    names(28) = StringTable5.GetResourceId(476199)
                    names(112) = StringTable5.GetResourceId(459963)
                    names(12) = StringTable5.GetResourceId(460032)
                    names(20) = StringTable5.GetResourceId(605482)
                    names(46) = StringTable5.GetResourceId(610216)
                    names(167) = StringTable5.GetResourceId(605672)
                    names(21) = StringTable5.GetResourceId(605799)
                    names(22) = StringTable5.GetResourceId(610303)
                    names(166) = StringTable5.GetResourceId(605993)
                    names(13) = StringTable5.GetResourceId(606123)
                    names(296) = StringTable5.GetResourceId(444190)
                    names(297) = StringTable5.GetResourceId(452971)
                    names(298) = StringTable5.GetResourceId(565316)
                    names(300) = StringTable5.GetResourceId(565395)
                    names(213) = StringTable5.GetResourceId(606206)
                    names(214) = StringTable5.GetResourceId(606305)
                    names(301) = StringTable5.GetResourceId(606384)
                    names(15) = StringTable5.GetResourceId(444752)
                    names(27) = StringTable5.GetResourceId(444853)
                    names(23) = StringTable5.GetResourceId(610392)
                    names(24) = StringTable5.GetResourceId(610515)
                    names(26) = StringTable5.GetResourceId(445180)
                    names(16) = StringTable5.GetResourceId(445297)
                    names(17) = StringTable5.GetResourceId(445366)
                    names(25) = StringTable5.GetResourceId(445445)
                    names(150) = StringTable5.GetResourceId(606703)
                    names(152) = StringTable5.GetResourceId(606810)
                    names(153) = StringTable5.GetResourceId(606915)
                    names(158) = StringTable5.GetResourceId(607020)
                    names(151) = StringTable5.GetResourceId(607115)
                    names(159) = StringTable5.GetResourceId(607206)
                    ' Slots 155 and 156 are not copied straight from table 295. Slot 156 here
                    ' takes the key that 295 put in slot 155, while slot 155 gets a new key.
                    names(155) = StringTable5.GetResourceId(610622)
                    names(156) = StringTable5.GetResourceId(607408)
                    names(154) = StringTable5.GetResourceId(607521)
                    names(157) = StringTable5.GetResourceId(607632)
                    names(290) = StringTable5.GetResourceId(556956)
                    names(18) = StringTable5.GetResourceId(557075)
                    ' This is the last slot written. After it the Select ends and the outputs are
                    ' left for the caller, with every unassigned index in names still Nothing.
                    names(19) = StringTable5.GetResourceId(557164)


            End Select
        End Sub
    End Module
End Namespace
