' Builds a table of field headings for one of several chart input forms, chosen by a numeric form
' code. LoadStringTable picks a branch by form number and sets the form's title and highest field
' index. It then resizes the caller's array to that bound and writes a string into selected slots.
' Every heading and title is whatever StringTable5.GetResourceId returns for the integer passed to
' it. Results go back only through ByRef parameters, and any slot a branch does not write holds
' Nothing.
Imports FarPoint.Win.Spread
Imports System.Data.OleDb
Imports FarPoint.Win.Spread.CellType
Namespace Charting
''' <summary>
''' Holds no fields of its own. Each call leaves its results only in the variables the caller
''' passes, so separate calls share no state.
''' </summary>
Module StringTables6
	''' <summary>
	''' FormName, MaxIndex and FieldHead are outputs, and InputFormNumber is only read. A number
	''' other than 132, 133, 134, 135, 239 or 240 matches no Case. In that case nothing is assigned,
	''' and the caller's three variables keep their earlier values, including any table loaded
	''' before.
	''' </summary>
	Public Sub LoadStringTable(ByRef InputFormNumber As Integer, ByRef FormName As String, ByRef MaxIndex As Integer, ByRef FieldHead() As String)

		' Every branch keeps the same order: FormName, then MaxIndex, then ReDim, then headings.
		' ReDim must follow MaxIndex because it sizes the array from it, and it must precede the
		' writes because, lacking Preserve, it discards whatever the array held.
		Select Case InputFormNumber
            ' Forms 239 and 240 share one layout. Only the few slots inside the If below differ
            ' between them.
            Case 239, 240
                FormName = StringTable5.GetResourceId(485387) 'AP-4
                ' MaxIndex 306 gives indices 0 to 306, which is 307 slots. Slot 306 is the highest
                ' one this branch writes, and no branch ever writes slot 0.
                MaxIndex = 306
                ' ReDim on the ByRef parameter hands the caller a new array. Unassigned slots are
                ' Nothing rather than empty strings, so a reader must allow for Nothing.
                ReDim FieldHead(MaxIndex)


                ' Form 239 writes slot 161 and form 240 writes slot 10 instead. After a 239 load
                ' slot 10 is Nothing, and after a 240 load slot 161 is Nothing. Slots 1 and 180
                ' get different ids per form, while 2, 294 and 295 use the same ids in both.
                If InputFormNumber = 239 Then

                    'Normal Cases
                    FieldHead(1) = StringTable5.GetResourceId(869592)  'DataArea1
                    FieldHead(161) = StringTable5.GetResourceId(869728) 'DataArea2
                    FieldHead(2) = StringTable5.GetResourceId(869845)  'DataArea3
                    FieldHead(294) = StringTable5.GetResourceId(564579) 'バーコード
                    FieldHead(180) = StringTable5.GetResourceId(869962) 'C01
                    FieldHead(295) = StringTable5.GetResourceId(870118) 'BusinessDetail#1
                Else
                    'Foreign language 
                    FieldHead(1) = StringTable5.GetResourceId(870195) 'UTF8document
                    FieldHead(10) = StringTable5.GetResourceId(870327) 'class
                    FieldHead(2) = StringTable5.GetResourceId(869845) 'DataArea3
                    FieldHead(294) = StringTable5.GetResourceId(564579) 'バーコード
                    FieldHead(180) = StringTable5.GetResourceId(870440) 'C01
                    FieldHead(295) = StringTable5.GetResourceId(870118) 'BusinessDetail#1
                End If
                ' From here on, forms 239 and 240 receive identical assignments.
                FieldHead(5) = StringTable5.GetResourceId(870529)    'TitleArea
                FieldHead(4) = StringTable5.GetResourceId(870679)    'BottomArea
                FieldHead(3) = StringTable5.GetResourceId(870811)    'TimeStamp
                FieldHead(9) = StringTable5.GetResourceId(870951)   'WarningLimit

                ' Slots 291 to 293 are written in every branch except form 134. That form's array
                ' stops at 45, so these indices do not exist there.
                FieldHead(291) = StringTable5.GetResourceId(421752) 'X
                FieldHead(292) = StringTable5.GetResourceId(564399) 'Y
                FieldHead(293) = StringTable5.GetResourceId(564488) 'Alpha
                FieldHead(304) = StringTable5.GetResourceId(871091) 'BGOLF

                ' Each statement writes a distinct fixed slot, and no slot is written twice in
                ' this branch. The statement order can therefore be rearranged without changing
                ' the result.
                FieldHead(6) = StringTable5.GetResourceId(871180)  'MonthFrom.NendoFrom.GengoNen.Text
                FieldHead(7) = StringTable5.GetResourceId(871255)  'MonthFrom.NendoFrom.Text
                FieldHead(8) = StringTable5.GetResourceId(871330)  'MonthFrom.Text
                FieldHead(165) = StringTable5.GetResourceId(871399)  'MonthTo.Text
                FieldHead(166) = StringTable5.GetResourceId(871464)  'NendoTo.Text
                FieldHead(167) = StringTable5.GetResourceId(871535)   'GengoNenTo.Text

                FieldHead(168) = StringTable5.GetResourceId(871604)  'NendoFrom.GengoNen.Text
                ' Slot 170 is skipped between 169 and 171, so it stays Nothing for forms 239 and
                ' 240. Slots 160 and 164 likewise stay unset.
                FieldHead(169) = StringTable5.GetResourceId(871669)  'Keijyosha
                FieldHead(171) = StringTable5.GetResourceId(871740)  'Kessan
                FieldHead(172) = StringTable5.GetResourceId(871807)  'Keijyou
                FieldHead(173) = StringTable5.GetResourceId(871874)  'Sesan
                FieldHead(174) = StringTable5.GetResourceId(871941)  'ocls
                FieldHead(175) = StringTable5.GetResourceId(872008)   'uke
                FieldHead(176) = StringTable5.GetResourceId(872073)  'urioki
                FieldHead(177) = StringTable5.GetResourceId(872142)  'zaiko
                FieldHead(178) = StringTable5.GetResourceId(872207)  'sksh
                FieldHead(179) = StringTable5.GetResourceId(872276)  'cc 
                FieldHead(305) = StringTable5.GetResourceId(872339)  'Zei
                FieldHead(306) = StringTable5.GetResourceId(872408)  'Sales
                ' Id 442331 lands in slot 45 here and in forms 135, 133 and 132, but in slot 19
                ' for form 134. A consumer cannot assume a heading sits at the same index across
                ' forms.
                FieldHead(45) = StringTable5.GetResourceId(442331)  'BDate

                FieldHead(162) = StringTable5.GetResourceId(872477)  'DPrintDate
                FieldHead(302) = StringTable5.GetResourceId(481327)  'NextPage
                FieldHead(303) = StringTable5.GetResourceId(622408)  'Arari
                FieldHead(11) = StringTable5.GetResourceId(491774)  'Header#1

                FieldHead(184) = StringTable5.GetResourceId(459674)  'No
                FieldHead(47) = StringTable5.GetResourceId(459759)  'mcls
                FieldHead(28) = StringTable5.GetResourceId(459848)  'hcls
                FieldHead(46) = StringTable5.GetResourceId(459963)  'scls
                FieldHead(12) = StringTable5.GetResourceId(460032)  'Header#2

                FieldHead(20) = StringTable5.GetResourceId(669342)  'DetailF
                FieldHead(22) = StringTable5.GetResourceId(872643)    'DetailFTotal
                FieldHead(21) = StringTable5.GetResourceId(872770)  'DetailT
                FieldHead(163) = StringTable5.GetResourceId(872879)  'DPageCount 

                ' Slot 299 is not written here, leaving a Nothing gap between 298 and 300.
                FieldHead(13) = StringTable5.GetResourceId(492322)   'SummaryF
                FieldHead(296) = StringTable5.GetResourceId(444190)  'midasi
                FieldHead(297) = StringTable5.GetResourceId(452971)   'sum
                FieldHead(298) = StringTable5.GetResourceId(565316) 'allsum
                FieldHead(300) = StringTable5.GetResourceId(565395) 'allsumkariM
                FieldHead(301) = StringTable5.GetResourceId(622939)  'allsumkasiM

                FieldHead(15) = StringTable5.GetResourceId(444752)  'TotalF
                FieldHead(27) = StringTable5.GetResourceId(444853)  'TotalF
                FieldHead(23) = StringTable5.GetResourceId(872976)  'DengonF
                FieldHead(24) = StringTable5.GetResourceId(873099)  'DengonT
                FieldHead(26) = StringTable5.GetResourceId(445180)  'KikanTo
                FieldHead(16) = StringTable5.GetResourceId(445297)   'from
                FieldHead(17) = StringTable5.GetResourceId(445366)   'Han
                FieldHead(25) = StringTable5.GetResourceId(445445)  'Deng

                ' Slots 154 to 156 use ids 852155, 852248 and 852337. Form 132 assigns those same
                ' three ids one position higher, to 155 to 157.
                FieldHead(153) = StringTable5.GetResourceId(873206)  'KY
                FieldHead(157) = StringTable5.GetResourceId(873303) 'KariZen
                FieldHead(154) = StringTable5.GetResourceId(852155)    'f
                FieldHead(155) = StringTable5.GetResourceId(852248)    'kari  
                FieldHead(156) = StringTable5.GetResourceId(852337)    'zan 

                FieldHead(150) = StringTable5.GetResourceId(873400)  'BD
                FieldHead(151) = StringTable5.GetResourceId(873521) 'Kari
                FieldHead(152) = StringTable5.GetResourceId(873612)   'Kashi
                FieldHead(158) = StringTable5.GetResourceId(873703)   'ZKari
                FieldHead(159) = StringTable5.GetResourceId(873818)   'ZKashi


                ' Slots 290, 18 and 19 get ids 485027, 485144 and 620687 at the end of forms
                ' 239/240, 135, 133 and 132. Form 134 puts a different id in slot 18 and has no
                ' slot 290.
                FieldHead(290) = StringTable5.GetResourceId(485027)
                FieldHead(18) = StringTable5.GetResourceId(485144) 'KeiZen
                FieldHead(19) = StringTable5.GetResourceId(620687) 'KariZen or KSKeiZen

            ' Form 135's title id 457693 is the same one forms 133 and 132 use, so these three
            ' forms get the same FormName string.
            Case 135
                'Clear
                FormName = StringTable5.GetResourceId(457693)   'PG4-4
                ' MaxIndex 307 gives 308 slots, 0 to 307, and slot 307 is written further down.
                MaxIndex = 307
                ReDim FieldHead(MaxIndex)
                'Keijyo
                FieldHead(1) = StringTable5.GetResourceId(873925)    'DataArea1
                FieldHead(9) = StringTable5.GetResourceId(874050)   'WarningLimit

                ' Slots 4, 6, 7 and 8 take ids not used elsewhere in this module. The header and
                ' total slots below mostly reuse ids seen in other branches.
                FieldHead(4) = StringTable5.GetResourceId(874202)    'ActiveText

                FieldHead(6) = StringTable5.GetResourceId(874332)   'mfrom
                FieldHead(7) = StringTable5.GetResourceId(874457)   'fnen
                FieldHead(8) = StringTable5.GetResourceId(874576)   'gengo


                'Ben
                FieldHead(2) = StringTable5.GetResourceId(874714)  'DataArea

                FieldHead(3) = StringTable5.GetResourceId(874866)   'TimeStamp
                ' The array is sparse. Slot 123 is filled while most slots between 29 and 149 stay
                ' Nothing.
                FieldHead(123) = StringTable5.GetResourceId(875018)   'DengonNo
                FieldHead(5) = StringTable5.GetResourceId(875143)    'TitleArea

                FieldHead(291) = StringTable5.GetResourceId(598110) 'X
                FieldHead(292) = StringTable5.GetResourceId(726748)  'Y
                FieldHead(293) = StringTable5.GetResourceId(726837)  'Alpha


                ' Writing slots 306 and 307 together needs MaxIndex of at least 307. With 306, the
                ' assignment to slot 307 would raise IndexOutOfRangeException.
                FieldHead(306) = StringTable5.GetResourceId(875226)  'BKari
                FieldHead(307) = StringTable5.GetResourceId(875329)  'BKashi
                FieldHead(294) = StringTable5.GetResourceId(875434) 'バーコード
                FieldHead(302) = StringTable5.GetResourceId(875525)    'NextPage

                FieldHead(45) = StringTable5.GetResourceId(442331)  'BDate
                FieldHead(295) = StringTable5.GetResourceId(459480)  'BusinessDetail#1
                FieldHead(11) = StringTable5.GetResourceId(491774)   'Header#1
                FieldHead(10) = StringTable5.GetResourceId(875602)  'Class

                ' The heading from id 613186 goes to slot 161. Slot 184, which forms 239/240 use,
                ' is left Nothing here.
                FieldHead(161) = StringTable5.GetResourceId(613186)  'No
                FieldHead(47) = StringTable5.GetResourceId(613273)  'mcls
                FieldHead(28) = StringTable5.GetResourceId(472247)  'hcls
                FieldHead(46) = StringTable5.GetResourceId(472362)  'scls
                FieldHead(12) = StringTable5.GetResourceId(472431)  'Header#2

                ' Slots 20 to 22 match the slot numbers of forms 239/240, but every id here
                ' differs from theirs.
                FieldHead(20) = StringTable5.GetResourceId(875693) 'T
                FieldHead(21) = StringTable5.GetResourceId(492126)  'F
                FieldHead(22) = StringTable5.GetResourceId(875823)  ' Count

                FieldHead(13) = StringTable5.GetResourceId(492322)   'SummaryF
                FieldHead(296) = StringTable5.GetResourceId(444190)  'midasi
                FieldHead(297) = StringTable5.GetResourceId(452971)  'sum
                FieldHead(298) = StringTable5.GetResourceId(655994) 'allsum
                FieldHead(300) = StringTable5.GetResourceId(875908) 'allsumkariM
                FieldHead(301) = StringTable5.GetResourceId(622939)  'allsumkasiM

                FieldHead(15) = StringTable5.GetResourceId(444752)  'TotalF
                FieldHead(27) = StringTable5.GetResourceId(444853)  'TotalF
                FieldHead(23) = StringTable5.GetResourceId(876005)    'DengonF
                FieldHead(24) = StringTable5.GetResourceId(876126)    'DengonT
                FieldHead(26) = StringTable5.GetResourceId(445180)  'KikanTo
                FieldHead(16) = StringTable5.GetResourceId(445297)   'from
                FieldHead(17) = StringTable5.GetResourceId(445366)   'Han
                FieldHead(25) = StringTable5.GetResourceId(445445)  'Deng

                ' Unlike forms 239/240, this branch writes neither slot 158 nor 159, so both stay
                ' Nothing.
                FieldHead(150) = StringTable5.GetResourceId(876231)  'BD
                FieldHead(151) = StringTable5.GetResourceId(876352)  'Kari
                FieldHead(152) = StringTable5.GetResourceId(876475)  'Kashi 
                FieldHead(157) = StringTable5.GetResourceId(876598) 'ZenKSK  

                FieldHead(153) = StringTable5.GetResourceId(876693)    'f
                FieldHead(154) = StringTable5.GetResourceId(876814)  'Kari  
                FieldHead(155) = StringTable5.GetResourceId(876946)  'Kashi 
                FieldHead(156) = StringTable5.GetResourceId(877043)    'zan 


                ' This is the same closing trio of ids as the other large forms. Slot 290 exists
                ' only because MaxIndex is above 290.
                FieldHead(290) = StringTable5.GetResourceId(485027)
                FieldHead(18) = StringTable5.GetResourceId(485144) 'KeiZen
                FieldHead(19) = StringTable5.GetResourceId(620687) 'KariZen or KSKeiZen

            ' Form 134 is the compact layout, with its own title id rather than the shared 457693.
            Case 134
                FormName = StringTable5.GetResourceId(711690)   'PG5-No 
                ' MaxIndex 45 gives 46 slots, 0 to 45. Slot 45 is the highest written, so adding a
                ' heading above 45 needs this bound raised first.
                MaxIndex = 45
                ' Slots at 150 and above or 290 and above do not exist after a 134 load. Reading
                ' them raises IndexOutOfRangeException instead of returning Nothing.
                ReDim FieldHead(MaxIndex)
                FieldHead(1) = StringTable5.GetResourceId(877136)   'Data Area
                FieldHead(5) = StringTable5.GetResourceId(877243)  'TitleArea
                FieldHead(4) = StringTable5.GetResourceId(714446)   'CurrentRecord
                FieldHead(2) = StringTable5.GetResourceId(714533)  'IDTEXT

                FieldHead(3) = StringTable5.GetResourceId(877350)    'Timestamp

                ' Slot 18 takes id 714721 here, whereas each other branch puts 485144 in slot 18.
                FieldHead(18) = StringTable5.GetResourceId(714721)        'Txt Mehyoujikapuras
                FieldHead(6) = StringTable5.GetResourceId(877445)   'mfrom
                FieldHead(7) = StringTable5.GetResourceId(714930)   'fnen
                FieldHead(8) = StringTable5.GetResourceId(877520)   'gengo
                FieldHead(9) = StringTable5.GetResourceId(877599)   'mto
                FieldHead(10) = StringTable5.GetResourceId(877674)    'tnen
                FieldHead(11) = StringTable5.GetResourceId(877761)    'tgengo
                FieldHead(12) = StringTable5.GetResourceId(877842)    'lstkubun
                FieldHead(13) = StringTable5.GetResourceId(877919)    'lstkikan
                FieldHead(14) = StringTable5.GetResourceId(878006)    '   fnen
                FieldHead(15) = StringTable5.GetResourceId(878087)     '  mfrom
                FieldHead(16) = StringTable5.GetResourceId(878164) 'gengo 
                FieldHead(17) = StringTable5.GetResourceId(878251)   'tgengo 
                ' Slots 25, 26, 27 and 29 to 32 are never assigned in this branch and remain
                ' Nothing.
                FieldHead(40) = StringTable5.GetResourceId(715566)   'JiyuIn
                FieldHead(38) = StringTable5.GetResourceId(458964)   'JiyuHissu
                FieldHead(39) = StringTable5.GetResourceId(715647)    'JiyuCheck
                FieldHead(41) = StringTable5.GetResourceId(715738)   'DateMeisai
                FieldHead(42) = StringTable5.GetResourceId(715841)   'DateHissu
                FieldHead(43) = StringTable5.GetResourceId(715958)   'DateCheck
                FieldHead(44) = StringTable5.GetResourceId(878332)    'DateFromTo
                FieldHead(45) = StringTable5.GetResourceId(878457)   'KizonCheck
                FieldHead(19) = StringTable5.GetResourceId(442331)  'BDate
                FieldHead(37) = StringTable5.GetResourceId(459480)   'Business Detail 
                FieldHead(21) = StringTable5.GetResourceId(713388) 'lstKoumoku
                FieldHead(33) = StringTable5.GetResourceId(713483) 'lstKoumokuName
                FieldHead(22) = StringTable5.GetResourceId(713568) 'lstdenpyou
                FieldHead(28) = StringTable5.GetResourceId(713655) 'lstdenpyou
                FieldHead(23) = StringTable5.GetResourceId(713770) 'txtSiyouEndDate_kari
                FieldHead(20) = StringTable5.GetResourceId(713839)  'cmbGengo
                FieldHead(24) = StringTable5.GetResourceId(713969)  'txtSortMoji
                FieldHead(34) = StringTable5.GetResourceId(468194) 'noYOubi
                FieldHead(35) = StringTable5.GetResourceId(714050)  'noYOubi
                FieldHead(36) = StringTable5.GetResourceId(714145)    'NoYOubi
            ' Form 133 shares the 0 to 307 bound and the title id with form 135, but fills a
            ' different set of slots. For example, it writes 112 and 162 to 164, which form 135
            ' leaves unset.
            Case 133
                FormName = StringTable5.GetResourceId(457693)   'PG6-No 
                MaxIndex = 307
                ReDim FieldHead(MaxIndex)
                FieldHead(1) = StringTable5.GetResourceId(878593)   'Data Area
                FieldHead(4) = StringTable5.GetResourceId(878723)   'CurrentRecord
                FieldHead(3) = StringTable5.GetResourceId(878875)    'Timestamp

                FieldHead(2) = StringTable5.GetResourceId(879005)    'IDHidden
                ' Slot 162 is written with its own id, and 163 and 164 follow below.
                FieldHead(162) = StringTable5.GetResourceId(879132)  'SiTo

                FieldHead(5) = StringTable5.GetResourceId(879235)    'Cmbgengo 
                FieldHead(6) = StringTable5.GetResourceId(879338)    'lstfromyy 
                FieldHead(7) = StringTable5.GetResourceId(879472)    'lstfrommm 
                FieldHead(8) = StringTable5.GetResourceId(879628)    'lsttoyy 
                FieldHead(9) = StringTable5.GetResourceId(879758)    'lsttomm 
                FieldHead(163) = StringTable5.GetResourceId(879867)  'lstToGeneral 
                FieldHead(164) = StringTable5.GetResourceId(880013)  'lstFromGeneral 

                FieldHead(291) = StringTable5.GetResourceId(421752) 'X
                FieldHead(292) = StringTable5.GetResourceId(672527)  'Y
                FieldHead(293) = StringTable5.GetResourceId(672616)  'Alpha
                FieldHead(294) = StringTable5.GetResourceId(721077)  'Initial
                FieldHead(306) = StringTable5.GetResourceId(880132)  'BKari
                FieldHead(307) = StringTable5.GetResourceId(880211)  'BKashi 
                FieldHead(302) = StringTable5.GetResourceId(880330)   'NextPage
                FieldHead(303) = StringTable5.GetResourceId(880457)  'ARari 
                FieldHead(45) = StringTable5.GetResourceId(442331)  'BDate
                FieldHead(295) = StringTable5.GetResourceId(459480)   'Business Detail 
                FieldHead(11) = StringTable5.GetResourceId(491774)   'Header#1

                FieldHead(161) = StringTable5.GetResourceId(459674)               'No
                FieldHead(47) = StringTable5.GetResourceId(459759)  'mcls
                FieldHead(28) = StringTable5.GetResourceId(476199)    'hcls
                ' The heading from id 459963 goes to slot 112 here, while forms 239/240 and 132
                ' put it in slot 46. Slot 46 is Nothing after a 133 load.
                FieldHead(112) = StringTable5.GetResourceId(459963)   'scls
                FieldHead(12) = StringTable5.GetResourceId(460032)  'Header#2

                FieldHead(20) = StringTable5.GetResourceId(880534)  'head
                ' This slot has no trailing label, and its id 570924 appears only in this branch.
                FieldHead(21) = StringTable5.GetResourceId(570924)
                FieldHead(22) = StringTable5.GetResourceId(880664)  'Count

                FieldHead(13) = StringTable5.GetResourceId(476697)   'SummaryF
                FieldHead(296) = StringTable5.GetResourceId(444190)  'midasi
                FieldHead(297) = StringTable5.GetResourceId(452971)  'sum
                FieldHead(298) = StringTable5.GetResourceId(565316) 'allsum
                FieldHead(300) = StringTable5.GetResourceId(565395) 'allsumkariM
                FieldHead(301) = StringTable5.GetResourceId(565492)  'allsumkasiM

                FieldHead(15) = StringTable5.GetResourceId(444752)  'TotalF
                FieldHead(27) = StringTable5.GetResourceId(444853)  'TotalF
                FieldHead(23) = StringTable5.GetResourceId(880812)    'DengonF
                FieldHead(24) = StringTable5.GetResourceId(880933)    'DengonT
                FieldHead(26) = StringTable5.GetResourceId(445180)  'KikanTo
                FieldHead(16) = StringTable5.GetResourceId(445297)   'from
                FieldHead(17) = StringTable5.GetResourceId(445366)   'Han
                FieldHead(25) = StringTable5.GetResourceId(445445)  'Deng

                ' This branch writes every slot from 150 through 158, but not 159.
                FieldHead(150) = StringTable5.GetResourceId(881038)    'BD

                FieldHead(154) = StringTable5.GetResourceId(477202)    'f
                FieldHead(155) = StringTable5.GetResourceId(477309)  'Kari  
                FieldHead(156) = StringTable5.GetResourceId(477404)  'Kashi 
                FieldHead(157) = StringTable5.GetResourceId(556445) 'ZenKSK  

                ' Slots 151 to 153 are written after 154 to 157. Because no slot repeats, this
                ' ordering has no effect.
                FieldHead(151) = StringTable5.GetResourceId(881145)  'Kari
                FieldHead(152) = StringTable5.GetResourceId(881242)  'Kashi 
                FieldHead(153) = StringTable5.GetResourceId(881347)    'f
                FieldHead(158) = StringTable5.GetResourceId(881452)    'ZenKari

                ' Slots 290, 18 and 19 use the same three ids as the other large forms.
                FieldHead(290) = StringTable5.GetResourceId(485027)
                FieldHead(18) = StringTable5.GetResourceId(485144) 'KeiZen
                FieldHead(19) = StringTable5.GetResourceId(620687) 'KariZen or KSKeiZen

            ' Form 132 uses the 0 to 306 bound like forms 239/240, and the title id shared with
            ' forms 135 and 133.
            Case 132
                FormName = StringTable5.GetResourceId(457693)   'PG10-No 
                MaxIndex = 306
                ReDim FieldHead(MaxIndex)

                FieldHead(1) = StringTable5.GetResourceId(881561)  'DataArea1
                FieldHead(2) = StringTable5.GetResourceId(881684)   'DataArea2
                ' Slot 9 is assigned before slot 8 here. Only the index matters, not the statement
                ' order.
                FieldHead(9) = StringTable5.GetResourceId(881811) 'GengonF
                FieldHead(8) = StringTable5.GetResourceId(881963)    'TitleArea

                FieldHead(6) = StringTable5.GetResourceId(882052)    'mfrom

                FieldHead(7) = StringTable5.GetResourceId(882184)   'fnen


                FieldHead(3) = StringTable5.GetResourceId(882307)  'Timestamp
                FieldHead(4) = StringTable5.GetResourceId(882449)   'BottomArea
                FieldHead(5) = StringTable5.GetResourceId(882589)   'DengonNo

                ' Slots 5 and 123 receive different ids, and both are kept because neither write
                ' touches the other slot.
                FieldHead(123) = StringTable5.GetResourceId(882721)  'DengonNo

                FieldHead(302) = StringTable5.GetResourceId(882794)   'NextPage

                FieldHead(291) = StringTable5.GetResourceId(882873) 'X
                FieldHead(292) = StringTable5.GetResourceId(882958) 'Y
                FieldHead(293) = StringTable5.GetResourceId(883049)  'Alpha

                FieldHead(303) = StringTable5.GetResourceId(883140)     'Arari or ARari

                FieldHead(305) = StringTable5.GetResourceId(883231)  'Sales
                FieldHead(306) = StringTable5.GetResourceId(883330)   'ZeiAmount

                FieldHead(294) = StringTable5.GetResourceId(883421) 'バーコード

                FieldHead(45) = StringTable5.GetResourceId(442331)  'BDate
                FieldHead(10) = StringTable5.GetResourceId(883498)   'class
                ' Slot 301 gets id 481327, which forms 239/240 place in slot 302. Here slot 302
                ' already holds its own id 882794.
                FieldHead(301) = StringTable5.GetResourceId(481327)    'NextPage
                FieldHead(11) = StringTable5.GetResourceId(491774)   'Header#1

                FieldHead(161) = StringTable5.GetResourceId(459674)               'No
                FieldHead(47) = StringTable5.GetResourceId(459759)  'mcls
                FieldHead(28) = StringTable5.GetResourceId(459848)    'hcls
                FieldHead(46) = StringTable5.GetResourceId(459963)   'scls
                FieldHead(12) = StringTable5.GetResourceId(460032)  'Header#2

                FieldHead(20) = StringTable5.GetResourceId(883628)  'DetailF
                FieldHead(21) = StringTable5.GetResourceId(883758)
                FieldHead(22) = StringTable5.GetResourceId(883867)  'Count


                FieldHead(13) = StringTable5.GetResourceId(476697)   'SummaryF
                ' The summary block sits one slot lower than in forms 239/240, 135 and 133. Ids
                ' fill 295 to 297, then 299 and 300, and slot 298 is left Nothing.
                FieldHead(295) = StringTable5.GetResourceId(460609)    'head
                FieldHead(296) = StringTable5.GetResourceId(460702)    'sum
                FieldHead(297) = StringTable5.GetResourceId(460799)   'allsum
                FieldHead(299) = StringTable5.GetResourceId(883970)   'allsumkariM
                FieldHead(300) = StringTable5.GetResourceId(884067)     'allsumkasiM

                FieldHead(15) = StringTable5.GetResourceId(444752)  'TotalF
                FieldHead(27) = StringTable5.GetResourceId(444853)  'TotalF
                FieldHead(23) = StringTable5.GetResourceId(884156)    'DengonF
                FieldHead(24) = StringTable5.GetResourceId(884277)    'DengonT
                FieldHead(26) = StringTable5.GetResourceId(445180)  'KikanTo
                FieldHead(16) = StringTable5.GetResourceId(445297)   'from
                FieldHead(17) = StringTable5.GetResourceId(445366)   'Han
                FieldHead(25) = StringTable5.GetResourceId(445445)  'Deng

                ' Slots 155 to 157 reuse ids 852155, 852248 and 852337, which forms 239/240 place
                ' in 154 to 156.
                FieldHead(153) = StringTable5.GetResourceId(884382)    'f
                FieldHead(154) = StringTable5.GetResourceId(884481)  'Kari  
                FieldHead(155) = StringTable5.GetResourceId(852155)  'Kashi 
                FieldHead(156) = StringTable5.GetResourceId(852248)    'zan 
                FieldHead(157) = StringTable5.GetResourceId(852337) 'ZenKSK  

                FieldHead(151) = StringTable5.GetResourceId(884580)  'Kari
                FieldHead(152) = StringTable5.GetResourceId(884665)  'Kashi
                FieldHead(158) = StringTable5.GetResourceId(884746)    'ZKari
                ' Slot 150 is written after 158 in statement order. Each slot is written once, so
                ' the array ends up the same either way.
                FieldHead(150) = StringTable5.GetResourceId(884827)  'BusinessDetail
                FieldHead(159) = StringTable5.GetResourceId(884940)   'ZKashi

                ' This closing trio matches the other large forms. All three writes fit because
                ' MaxIndex is 306.
                FieldHead(290) = StringTable5.GetResourceId(485027)
                FieldHead(18) = StringTable5.GetResourceId(485144) 'KeiZen
                FieldHead(19) = StringTable5.GetResourceId(620687) 'KariZen or KSKeiZen

        End Select

    End Sub

End Module
End Namespace
