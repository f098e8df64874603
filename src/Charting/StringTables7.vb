' Maps a numeric table id to a data file name, an inclusive upper array bound and a sparse array
' of field names indexed by field position. All four arguments are ByRef. For ids 249, 251 and 253
' the routine overwrites fileName and upperBound, reallocates fieldNames to that bound and fills
' selected slots, leaving the rest Nothing. Any other id matches no Case, so every argument comes
' back exactly as passed in, including whatever array the caller already held. The three
' recognised ids share one file name and differ only in bound and slot layout.
Namespace Charting
Module StringTables7

    ''' <summary>
    ''' tableId is only read, never written, despite being ByRef. Results come back solely through
    ''' fileName, upperBound and fieldNames. A caller that may pass an unrecognised id therefore
    ''' gets its own prior values back and cannot tell them from a loaded table unless it checks
    ''' them itself.
    ''' </summary>
    Public Sub LoadStringTable(ByRef tableId As Integer, ByRef fileName As String, ByRef upperBound As Integer, ByRef fieldNames() As String)

        Select Case tableId


            Case 249
                fileName = "refptrec.dta"

                ' The bound is inclusive: ReDim fieldNames(308) yields 309 slots, indices 0
                ' through 308. The highest slot filled below, 308, is exactly the last one.
                upperBound = 308

                ' ReDim without Preserve discards any earlier contents, so names from a previously
                ' loaded table never carry over. Slot 0 and every index not assigned below stay
                ' Nothing, for example 2, 3, 5, 7, 299 and 302 through 305.
                ReDim fieldNames(upperBound)


                ' Assignments follow no index order. Within this case each index is written once,
                ' so reordering these lines does not change the result.
                fieldNames(1) = "RecType"
                fieldNames(10) = "Ret"
                fieldNames(9) = "Rec"
                fieldNames(118) = "RelRetRec"
                fieldNames(123) = "RecComm"
                fieldNames(128) = "Rel"
                fieldNames(6) = "RefNum"
                fieldNames(8) = "RecNum"
                fieldNames(4) = "FileDate"
                fieldNames(112) = "Extract"

                fieldNames(291) = "ivar300"
                fieldNames(292) = "ivar302"
                fieldNames(293) = "ivar303"
                fieldNames(294) = "ivar305"
                fieldNames(306) = "Cont"
                fieldNames(307) = "RetRec"
                fieldNames(308) = "RelRec"

                fieldNames(45) = "StateCode"
                fieldNames(295) = "ivar300_1"
                fieldNames(11) = "EIN"
                fieldNames(161) = "OPermitNo"
                fieldNames(47) = "phyCity"
                fieldNames(28) = "phyAdd1"
                fieldNames(46) = "phyAdd2"
                fieldNames(12) = "EstabName"
                fieldNames(20) = "phyCounty"
                fieldNames(21) = "phyCountyName"
                fieldNames(22) = "phyState"

                fieldNames(13) = "CoName"
                fieldNames(296) = "ivar301_1"
                fieldNames(297) = "ivar30X"
                fieldNames(298) = "ivar307_1"
                fieldNames(300) = "ivar310B"
                fieldNames(301) = "ivar310C"
                fieldNames(15) = "RepName"
                fieldNames(27) = "RepTitle"
                fieldNames(23) = "RepCity"
                fieldNames(24) = "RepState"
                fieldNames(26) = "RepPhone_Area"
                fieldNames(16) = "RepPhone_Pre"
                fieldNames(17) = "RepPhone_Post"
                fieldNames(25) = "RepPhone_Ext"

                fieldNames(150) = "ivar60802_1"
                fieldNames(156) = "ivar601470_1"
                fieldNames(157) = "ivar601477_1"
                fieldNames(158) = "ivar601471_1"
                fieldNames(159) = "ivar601472_1"
                fieldNames(160) = "ivar60801A"
                fieldNames(154) = "ivar601321_1"
                fieldNames(155) = "ivar601135_1"
                fieldNames(152) = "ivar601111_1"
                fieldNames(153) = "ivar601122_1"

                fieldNames(290) = "SIC"
                fieldNames(18) = "NumAll"
                fieldNames(19) = "FullTime"
            ' Same file as 249 but one slot shorter: bound 307 gives indices 0 to 307. Index 308,
            ' which table 249 names, does not exist after this load, and reading it raises an
            ' out-of-range error.
            Case 251
                fileName = "refptrec.dta"
                upperBound = 307
                ReDim fieldNames(upperBound)
                fieldNames(1) = "RecType"
                fieldNames(9) = "Rec"
                fieldNames(8) = "RecNum"
                fieldNames(6) = "RefNum"
                fieldNames(117) = "RefPtRet"
                fieldNames(118) = "RelRetRec"
                fieldNames(2) = "var2"
                fieldNames(3) = "var4"
                fieldNames(4) = "FileDate"
                fieldNames(7) = "FYear"
                fieldNames(305) = "var17lb"


                fieldNames(291) = "ivar300"
                fieldNames(292) = "ivar302"
                fieldNames(293) = "ivar303"
                fieldNames(294) = "ivar305"
                fieldNames(306) = "Cont"
                ' Index 307 and index 297 both receive ivar30X, so in this table a field name does
                ' not map back to a single index.
                fieldNames(307) = "ivar30X"
                fieldNames(302) = "ivar30C"

                fieldNames(45) = "StateCode"
                fieldNames(295) = "ivar300_1"
                fieldNames(11) = "EIN"
                fieldNames(161) = "OPermitNo"
                fieldNames(47) = "phyCity"
                fieldNames(28) = "phyAdd1"
                fieldNames(144) = "phyAddroad"
                fieldNames(12) = "EstabName"
                fieldNames(20) = "phyCounty"
                fieldNames(21) = "phyCountyName"
                fieldNames(22) = "phyState"
                fieldNames(46) = "phyAdd2"
                fieldNames(13) = "CoName"

                fieldNames(296) = "ivar301_1"
                fieldNames(297) = "ivar30X"
                fieldNames(298) = "ivar307_1"
                fieldNames(300) = "ivar310B"
                fieldNames(301) = "ivar310C"
                fieldNames(15) = "RepName"
                fieldNames(27) = "RepTitle"
                fieldNames(23) = "RepCity"
                fieldNames(24) = "RepState"
                fieldNames(26) = "RepPhone_Area"
                fieldNames(16) = "RepPhone_Pre"
                fieldNames(17) = "RepPhone_Post"
                fieldNames(25) = "RepPhone_Ext"

                ' Slots 150 through 159 carry different names than in table 249; for example, 150
                ' is i17a here but ivar60802_1 there. The meaning of an index therefore depends on
                ' which tableId was loaded.
                fieldNames(150) = "i17a"
                fieldNames(157) = "ivar601677_1"
                fieldNames(158) = "i17i"
                fieldNames(155) = "ivar601495_1"

                fieldNames(156) = "ivar601489_1"
                fieldNames(159) = "ivar60803A"
                fieldNames(151) = "i17aPages"
                fieldNames(152) = "i17bPages"
                fieldNames(153) = "i17cPages"
                fieldNames(290) = "SIC"
                fieldNames(18) = "NumAll"
                fieldNames(19) = "FullTime"

            ' Largest layout: bound 312 gives 313 slots, 0 to 312. Slot 312 holds Cont, whereas
            ' the other two tables put Cont at 306.
            Case 253
                fileName = "refptrec.dta"
                upperBound = 312
                ReDim fieldNames(upperBound)
                fieldNames(1) = "RecType"
                fieldNames(5) = "pnmufz003501"
                fieldNames(6) = "RefNum"
                fieldNames(7) = "FYear"
                fieldNames(4) = "FileDate"
                fieldNames(3) = "var4"
                fieldNames(9) = "Rec"
                fieldNames(2) = "var2"
                fieldNames(8) = "RecNum"
                ' Slots 163 through 174 hold names that also appear at lower indices later in this
                ' case, such as EIN at 164 and 11, phyAdd1 at 170 and 28, and phyCity at 171 and
                ' 47. Names are therefore not unique within this array.
                fieldNames(163) = "EstabName_1"
                fieldNames(164) = "EIN"
                fieldNames(165) = "ivar47_1"
                fieldNames(166) = "CoName_1"
                fieldNames(167) = "CoAddr_1"
                fieldNames(168) = "ivar49_1"
                fieldNames(169) = "ivar50_1"
                fieldNames(170) = "phyAdd1"
                fieldNames(171) = "phyCity"
                fieldNames(172) = "phyCounty"
                fieldNames(173) = "phyCountyName"
                fieldNames(174) = "phyState"
                ' Slots 291 and 292 hold RepName and RepTitle here, while tables 249 and 251 put
                ' ivar300 and ivar302 there. The same two names are also written again at 15 and
                ' 27 below.
                fieldNames(291) = "RepName"
                fieldNames(292) = "RepTitle"
                fieldNames(293) = "RepAddr_1"
                fieldNames(294) = "ivar53_1"
                ' RepPhone_Area and RepPhone_Ext land at 115 and 117, leaving 116 unset. Both
                ' names are repeated at 26 and 25 further down.
                fieldNames(115) = "RepPhone_Area"
                fieldNames(117) = "RepPhone_Ext"
                fieldNames(128) = "i17d"
                fieldNames(295) = "ivar60802_1"
                fieldNames(303) = "BoilersCtr"
                fieldNames(311) = "ContactedPerson"
                fieldNames(305) = "pnmufz003503"
                fieldNames(306) = "pnmufz003504"
                fieldNames(307) = "pnmufz003505"
                ' Slots 175 through 222 are written as one unbroken run, one name per index with
                ' no index skipped.
                fieldNames(175) = "ivar60601O"
                fieldNames(176) = "ivar60601N"
                fieldNames(177) = "ivar60601M"
                fieldNames(178) = "ivar60601L"
                fieldNames(179) = "ivar60601J"
                fieldNames(180) = "ivar60601H"
                fieldNames(181) = "ivar60601G"
                fieldNames(182) = "ivar60601F"
                fieldNames(183) = "ivar60601E"
                fieldNames(184) = "ivar60601D"
                fieldNames(185) = "ivar60601C"
                fieldNames(186) = "ivar60601B"
                fieldNames(187) = "ivar60601A"
                fieldNames(188) = "ivar60Down"
                fieldNames(189) = "ivar60Up"
                fieldNames(190) = "i13a_7322"
                fieldNames(191) = "ivar701208_1"
                fieldNames(192) = "ivar701209_1"
                fieldNames(193) = "ivar701210_1"
                fieldNames(194) = "ivar701211_1"
                fieldNames(195) = "ivar701260_1"
                fieldNames(196) = "ivar701261_1"
                fieldNames(197) = "ivar701262_1"
                fieldNames(198) = "ivar701263_1"
                fieldNames(199) = "ivar701264_1"
                fieldNames(200) = "ivar701265_1"
                fieldNames(201) = "ivar701266_1"
                fieldNames(202) = "ivar701267_1"
                fieldNames(203) = "ivar701268_1"
                fieldNames(204) = "ivar701300_1"
                fieldNames(205) = "ivar701301_1"
                fieldNames(206) = "ivar701302_1"
                fieldNames(207) = "ivar701303_1"
                fieldNames(208) = "ivar701304_1"
                fieldNames(209) = "ivar701305_1"
                fieldNames(210) = "ivar701306_1"
                fieldNames(211) = "ivar701307_1"
                fieldNames(212) = "ivar701308_1"
                fieldNames(213) = "ivar701309_1"
                fieldNames(214) = "ivar701506_1"
                fieldNames(215) = "ivar701507_1"
                fieldNames(216) = "ivar701508_1"
                fieldNames(217) = "ivar701509_1"
                fieldNames(218) = "ivar701510_1"
                fieldNames(219) = "ivar701511_1"
                fieldNames(220) = "ivar701512_1"
                fieldNames(221) = "ivar701548_1"
                fieldNames(222) = "i13a_0abs_7_2"
                ' After this block and the 302, 304 and 308 through 312 assignments, 299 is the
                ' only index from 290 to 312 that this case never writes.
                fieldNames(304) = "i14currentProdPage"
                fieldNames(312) = "Cont"
                fieldNames(308) = "ivar70001"
                fieldNames(309) = "ivar70002"
                fieldNames(310) = "ivar701331_1"
                ' These low-index assignments (11 to 13, 15 to 28, 45 to 47) use the same
                ' slot-to-name pairs as tables 249 and 251. One exception is OPermitNo, which sits
                ' at 143 here rather than 161.
                fieldNames(45) = "StateCode"
                fieldNames(302) = "BoilerCatCode"
                fieldNames(11) = "EIN"
                fieldNames(143) = "OPermitNo"
                fieldNames(223) = "ContactedTitle"
                fieldNames(47) = "phyCity"
                fieldNames(28) = "phyAdd1"
                fieldNames(112) = "Extract"
                fieldNames(12) = "EstabName"
                fieldNames(20) = "phyCounty"
                fieldNames(22) = "phyState"
                fieldNames(21) = "phyCountyName"
                fieldNames(46) = "phyAdd2"
                fieldNames(10) = "DUNSnum"
                fieldNames(13) = "CoName"
                fieldNames(296) = "ownerCode"
                fieldNames(297) = "ivar30X"
                fieldNames(298) = "ivar307_1"
                fieldNames(300) = "ivar310B"
                fieldNames(301) = "ivar310C"
                fieldNames(15) = "RepName"
                fieldNames(27) = "RepTitle"
                fieldNames(23) = "RepCity"
                fieldNames(24) = "RepState"
                fieldNames(26) = "RepPhone_Area"
                fieldNames(16) = "RepPhone_Pre"
                fieldNames(17) = "RepPhone_Post"
                fieldNames(25) = "RepPhone_Ext"

                ' Slots 150 through 155 reuse the indices of the earlier tables with yet other
                ' names. For example, 151 is TotalPages here but i17aPages in table 251, and
                ' i17aPages moves to 152.
                fieldNames(154) = "i17a"
                fieldNames(152) = "i17aPages"
                fieldNames(153) = "i17bPages"
                fieldNames(155) = "i26Pages"
                fieldNames(150) = "i31Pages"
                fieldNames(151) = "TotalPages"
                fieldNames(290) = "SIC"
                fieldNames(18) = "NumAll"
                fieldNames(19) = "FullTime"

        End Select

    End Sub
End Module
End Namespace
