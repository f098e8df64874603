Namespace Charting
Module ResourceLoader

''' <summary>
''' Sets the title e, the upper bound g and the label array i for screen or procedure number d. d is
''' only read. Index 0 of i is never filled in any case, so numbering effectively starts at 1.
''' Several cases repeat the same resource for a slot, so changing a shared text means updating
''' every case that repeats it.
''' </summary>
Public Sub LoadStrings(ByRef d As Integer, ByRef e As String, ByRef g As Integer, ByRef i() As String)
	' There is no Case Else. For a number not listed here, e, g and i all keep the values the
	' caller passed in, including a previous screen's array.
	Select Case d
		Case 158
' Cases 158, 159, 250, 252, 149 and 150 share this title resource, so changing it changes all of
' their titles.
e = StringTable5.GetResourceId( _
457693)
' g is the highest valid index, not a count. The largest slot this case fills is 310, so i(311)
' exists but stays Nothing here.
g = 311
' ReDim without Preserve discards whatever array the caller passed in and makes a new one of g + 1
' elements (indices 0 to 311), all Nothing. Only the slots assigned below get text, so gaps such
' as 29 to 44 stay Nothing. This line must follow the assignment of g and come before any i(...)
' assignment.
ReDim i(g)
i(1) = StringTable5.GetResourceId( _
666986)
i(9) = StringTable5.GetResourceId( _
667136)
i(8) = StringTable5.GetResourceId( _
667288)
i(6) = StringTable5.GetResourceId( _
667420)
i(117) = StringTable5.GetResourceId( _
667578)
i(4) = StringTable5.GetResourceId( _
667722)
i(2) = StringTable5.GetResourceId( _
667854)
i(3) = StringTable5.GetResourceId( _
667986)
i(115) = StringTable5.GetResourceId( _
668128)
i(118) = StringTable5.GetResourceId( _
668225)
i(5) = StringTable5.GetResourceId( _
668322)
i(10) = StringTable5.GetResourceId( _
668427)
i(7) = StringTable5.GetResourceId( _
668552)
' Every case except 199 fills slot 291 from the same resource.
i(291) = StringTable5.GetResourceId( _
421752)
i(292) = StringTable5.GetResourceId( _
668671)
i(293) = StringTable5.GetResourceId( _
668760)
i(294) = StringTable5.GetResourceId( _
668851)
i(308) = StringTable5.GetResourceId( _
668942)
i(310) = StringTable5.GetResourceId( _
669051)
i(309) = StringTable5.GetResourceId( _
669172)
i(302) = StringTable5.GetResourceId( _
669265)
i(45) = StringTable5.GetResourceId( _
442331)
i(295) = StringTable5.GetResourceId( _
459480)
i(11) = StringTable5.GetResourceId( _
459581)
i(161) = StringTable5.GetResourceId( _
459674)
i(47) = StringTable5.GetResourceId( _
459759)
i(28) = StringTable5.GetResourceId( _
476199)
i(112) = StringTable5.GetResourceId( _
459963)
i(12) = StringTable5.GetResourceId( _
460032)
i(20) = StringTable5.GetResourceId( _
669342)
i(21) = StringTable5.GetResourceId( _
555127)
i(22) = StringTable5.GetResourceId( _
669472)
i(46) = StringTable5.GetResourceId( _
492235)
i(13) = StringTable5.GetResourceId( _
492322)
i(296) = StringTable5.GetResourceId( _
444190)
i(297) = StringTable5.GetResourceId( _
452971)
i(298) = StringTable5.GetResourceId( _
565316)
i(300) = StringTable5.GetResourceId( _
565395)
i(301) = StringTable5.GetResourceId( _
622939)
i(15) = StringTable5.GetResourceId( _
444752)
i(27) = StringTable5.GetResourceId( _
444853)
i(23) = StringTable5.GetResourceId( _
669551)
i(24) = StringTable5.GetResourceId( _
669672)
i(26) = StringTable5.GetResourceId( _
445180)
i(16) = StringTable5.GetResourceId( _
445297)
i(17) = StringTable5.GetResourceId( _
445366)
i(25) = StringTable5.GetResourceId( _
445445)
i(150) = StringTable5.GetResourceId( _
669777)
i(153) = StringTable5.GetResourceId( _
669884)
i(154) = StringTable5.GetResourceId( _
669993)
i(155) = StringTable5.GetResourceId( _
670102)
i(156) = StringTable5.GetResourceId( _
670197)
i(157) = StringTable5.GetResourceId( _
670288)
i(151) = StringTable5.GetResourceId( _
670383)
i(152) = StringTable5.GetResourceId( _
670470)
i(290) = StringTable5.GetResourceId( _
556956)
i(18) = StringTable5.GetResourceId( _
557075)
i(19) = StringTable5.GetResourceId( _
557164)

		Case 159
e = StringTable5.GetResourceId( _
457693)
g = 311
ReDim i(g)
' Case 159 fills the same slot layout as case 158, mostly with different resources. The shared
' block from i(45) onward repeats many of the same resources.
i(1) = StringTable5.GetResourceId( _
670557)
i(9) = StringTable5.GetResourceId( _
670707)
i(8) = StringTable5.GetResourceId( _
670859)
i(6) = StringTable5.GetResourceId( _
670991)
i(117) = StringTable5.GetResourceId( _
671149)
i(4) = StringTable5.GetResourceId( _
671293)
i(2) = StringTable5.GetResourceId( _
671425)
i(3) = StringTable5.GetResourceId( _
671555)
i(115) = StringTable5.GetResourceId( _
671697)
i(118) = StringTable5.GetResourceId( _
671790)
' Slots 128, 142 and 123 are filled only for case 159. In case 158 they stay Nothing, so code
' reading them must allow for that.
i(128) = StringTable5.GetResourceId( _
671887)
i(142) = StringTable5.GetResourceId( _
671986)
i(5) = StringTable5.GetResourceId( _
672087)
i(10) = StringTable5.GetResourceId( _
672202)
i(123) = StringTable5.GetResourceId( _
672305)
i(7) = StringTable5.GetResourceId( _
672408)
i(291) = StringTable5.GetResourceId( _
421752)
i(292) = StringTable5.GetResourceId( _
672527)
i(293) = StringTable5.GetResourceId( _
672616)
i(294) = StringTable5.GetResourceId( _
672707)
i(308) = StringTable5.GetResourceId( _
672798)
i(310) = StringTable5.GetResourceId( _
672907)
i(309) = StringTable5.GetResourceId( _
673028)
' This is the top slot allowed by g = 311. An index above g throws IndexOutOfRangeException, so a
' new label past it needs g raised first. It uses the same resource as i(309) of case 158.
i(311) = StringTable5.GetResourceId( _
669172)
i(302) = StringTable5.GetResourceId( _
673121)
i(45) = StringTable5.GetResourceId( _
442331)
i(295) = StringTable5.GetResourceId( _
459480)
i(11) = StringTable5.GetResourceId( _
459581)
i(161) = StringTable5.GetResourceId( _
459674)
i(47) = StringTable5.GetResourceId( _
459759)
i(28) = StringTable5.GetResourceId( _
476199)
i(112) = StringTable5.GetResourceId( _
459963)
i(12) = StringTable5.GetResourceId( _
460032)
i(20) = StringTable5.GetResourceId( _
491869)
i(21) = StringTable5.GetResourceId( _
555127)
i(22) = StringTable5.GetResourceId( _
669472)
i(46) = StringTable5.GetResourceId( _
492235)
i(13) = StringTable5.GetResourceId( _
492322)
i(296) = StringTable5.GetResourceId( _
444190)
i(297) = StringTable5.GetResourceId( _
452971)
i(298) = StringTable5.GetResourceId( _
565316)
i(300) = StringTable5.GetResourceId( _
565395)
i(301) = StringTable5.GetResourceId( _
622939)
i(15) = StringTable5.GetResourceId( _
444752)
i(27) = StringTable5.GetResourceId( _
444853)
i(23) = StringTable5.GetResourceId( _
673198)
i(24) = StringTable5.GetResourceId( _
673319)
i(26) = StringTable5.GetResourceId( _
445180)
i(16) = StringTable5.GetResourceId( _
445297)
i(17) = StringTable5.GetResourceId( _
445366)
i(25) = StringTable5.GetResourceId( _
445445)
i(150) = StringTable5.GetResourceId( _
669777)
i(153) = StringTable5.GetResourceId( _
669884)
i(154) = StringTable5.GetResourceId( _
669993)
i(155) = StringTable5.GetResourceId( _
670102)
i(156) = StringTable5.GetResourceId( _
673424)
i(157) = StringTable5.GetResourceId( _
673515)
i(151) = StringTable5.GetResourceId( _
673610)
i(152) = StringTable5.GetResourceId( _
673697)
i(290) = StringTable5.GetResourceId( _
556956)
i(18) = StringTable5.GetResourceId( _
557075)
i(19) = StringTable5.GetResourceId( _
557164)

		Case 199
' This is the only case whose title comes from a resource other than the one shared by all the
' others.
e = StringTable5.GetResourceId( _
673784)
' This case has its own, smaller bound. 114 matches its highest slot, i(114), giving 115 elements,
' so readers must not index past 114 for this screen.
g = 114
ReDim i(g)
i(109) = StringTable5.GetResourceId( _
673865)
i(1) = StringTable5.GetResourceId( _
673999)
i(3) = StringTable5.GetResourceId( _
674068)
i(103) = StringTable5.GetResourceId( _
674200)
i(104) = StringTable5.GetResourceId( _
674295)
i(80) = StringTable5.GetResourceId( _
674447)
i(7) = StringTable5.GetResourceId( _
674540)
i(8) = StringTable5.GetResourceId( _
674655)
i(9) = StringTable5.GetResourceId( _
674766)
i(10) = StringTable5.GetResourceId( _
674869)
i(6) = StringTable5.GetResourceId( _
674964)
i(11) = StringTable5.GetResourceId( _
675071)
i(13) = StringTable5.GetResourceId( _
675162)
i(12) = StringTable5.GetResourceId( _
675259)
i(5) = StringTable5.GetResourceId( _
675366)
i(14) = StringTable5.GetResourceId( _
675496)
i(15) = StringTable5.GetResourceId( _
675605)
i(16) = StringTable5.GetResourceId( _
675702)
i(17) = StringTable5.GetResourceId( _
675815)
i(18) = StringTable5.GetResourceId( _
675914)
i(19) = StringTable5.GetResourceId( _
676009)
i(36) = StringTable5.GetResourceId( _
676100)
i(20) = StringTable5.GetResourceId( _
676215)
i(91) = StringTable5.GetResourceId( _
676300)
i(101) = StringTable5.GetResourceId( _
676395)
i(110) = StringTable5.GetResourceId( _
676472)
i(111) = StringTable5.GetResourceId( _
676545)
i(112) = StringTable5.GetResourceId( _
676612)
i(78) = StringTable5.GetResourceId( _
676689)
i(34) = StringTable5.GetResourceId( _
676845)
i(35) = StringTable5.GetResourceId( _
676966)
i(33) = StringTable5.GetResourceId( _
677083)
i(31) = StringTable5.GetResourceId( _
677190)
i(32) = StringTable5.GetResourceId( _
677283)
i(81) = StringTable5.GetResourceId( _
677362)
i(83) = StringTable5.GetResourceId( _
677508)
i(102) = StringTable5.GetResourceId( _
677646)
i(84) = StringTable5.GetResourceId( _
677790)
i(85) = StringTable5.GetResourceId( _
677924)
i(90) = StringTable5.GetResourceId( _
678015)
i(86) = StringTable5.GetResourceId( _
678116)
i(88) = StringTable5.GetResourceId( _
678211)
i(87) = StringTable5.GetResourceId( _
678320)
i(89) = StringTable5.GetResourceId( _
678391)
i(30) = StringTable5.GetResourceId( _
678525)
i(4) = StringTable5.GetResourceId( _
678640)
i(108) = StringTable5.GetResourceId( _
678804)
i(105) = StringTable5.GetResourceId( _
678895)
i(28) = StringTable5.GetResourceId( _
679045)
i(29) = StringTable5.GetResourceId( _
679134)
i(24) = StringTable5.GetResourceId( _
679207)
i(21) = StringTable5.GetResourceId( _
679294)
i(22) = StringTable5.GetResourceId( _
679395)
i(23) = StringTable5.GetResourceId( _
679512)
i(25) = StringTable5.GetResourceId( _
679629)
i(26) = StringTable5.GetResourceId( _
679732)
i(27) = StringTable5.GetResourceId( _
679837)
i(92) = StringTable5.GetResourceId( _
679942)
i(93) = StringTable5.GetResourceId( _
680033)
i(94) = StringTable5.GetResourceId( _
680120)
i(96) = StringTable5.GetResourceId( _
680215)
i(95) = StringTable5.GetResourceId( _
680369)
i(113) = StringTable5.GetResourceId( _
680478)
i(53) = StringTable5.GetResourceId( _
680545)
i(54) = StringTable5.GetResourceId( _
680622)
i(114) = StringTable5.GetResourceId( _
680711)

		Case 250
e = StringTable5.GetResourceId( _
457693)
' From here on, the bound is 307, and i(307) is the highest slot filled. Slots 308 to 311 used by
' cases 158 and 159 do not exist in this array, so reading i(310) after loading this screen throws
' IndexOutOfRangeException.
g = 307
ReDim i(g)
i(1) = StringTable5.GetResourceId( _
680798)
i(9) = StringTable5.GetResourceId( _
560404)
i(8) = StringTable5.GetResourceId( _
680936)
i(6) = StringTable5.GetResourceId( _
681070)
i(117) = StringTable5.GetResourceId( _
681238)
i(118) = StringTable5.GetResourceId( _
561024)
i(2) = StringTable5.GetResourceId( _
681402)
i(3) = StringTable5.GetResourceId( _
681536)
i(4) = StringTable5.GetResourceId( _
681641)
i(7) = StringTable5.GetResourceId( _
681779)
i(305) = StringTable5.GetResourceId( _
681884)
i(291) = StringTable5.GetResourceId( _
421752)
i(292) = StringTable5.GetResourceId( _
564399)
i(293) = StringTable5.GetResourceId( _
564488)
i(294) = StringTable5.GetResourceId( _
658103)
i(306) = StringTable5.GetResourceId( _
682078)
i(307) = StringTable5.GetResourceId( _
682159)
i(302) = StringTable5.GetResourceId( _
658400)
i(45) = StringTable5.GetResourceId( _
442331)
i(295) = StringTable5.GetResourceId( _
459480)
i(11) = StringTable5.GetResourceId( _
459581)
' Here the entry sits in slot 170, while cases 158 and 159 put the same resource in slot 161. A
' reader must use the slot that matches the screen.
i(170) = StringTable5.GetResourceId( _
459674)
i(47) = StringTable5.GetResourceId( _
459759)
i(28) = StringTable5.GetResourceId( _
618718)
' The same resource sits in slot 112 for cases 158 and 159 but in slot 144 here, so slot numbers
' for a given text differ between screens.
i(144) = StringTable5.GetResourceId( _
459963)
i(12) = StringTable5.GetResourceId( _
460032)
i(20) = StringTable5.GetResourceId( _
564945)
i(21) = StringTable5.GetResourceId( _
682276)
i(22) = StringTable5.GetResourceId( _
565184)
i(13) = StringTable5.GetResourceId( _
476697)
i(296) = StringTable5.GetResourceId( _
444190)
i(297) = StringTable5.GetResourceId( _
452971)
i(298) = StringTable5.GetResourceId( _
565316)
i(300) = StringTable5.GetResourceId( _
565395)
i(301) = StringTable5.GetResourceId( _
565492)
i(15) = StringTable5.GetResourceId( _
444752)
i(27) = StringTable5.GetResourceId( _
444853)
i(23) = StringTable5.GetResourceId( _
682385)
i(24) = StringTable5.GetResourceId( _
682506)
i(26) = StringTable5.GetResourceId( _
445180)
i(16) = StringTable5.GetResourceId( _
445297)
i(17) = StringTable5.GetResourceId( _
445366)
i(25) = StringTable5.GetResourceId( _
445445)
i(150) = StringTable5.GetResourceId( _
659177)
i(157) = StringTable5.GetResourceId( _
659284)
i(158) = StringTable5.GetResourceId( _
659389)
i(155) = StringTable5.GetResourceId( _
659494)
i(156) = StringTable5.GetResourceId( _
659589)
i(159) = StringTable5.GetResourceId( _
607206)
i(151) = StringTable5.GetResourceId( _
682611)
i(152) = StringTable5.GetResourceId( _
682722)
i(153) = StringTable5.GetResourceId( _
682833)
i(290) = StringTable5.GetResourceId( _
485027)
i(18) = StringTable5.GetResourceId( _
485144)
i(19) = StringTable5.GetResourceId( _
620687)

		Case 252
e = StringTable5.GetResourceId( _
457693)
g = 307
ReDim i(g)
' Unlike cases 250, 149 and 150, this case fills neither i(117) nor i(118), so both stay Nothing.
' It uses slots 163 and 112 where those cases use 170 and 144.
i(1) = StringTable5.GetResourceId( _
682920)
i(9) = StringTable5.GetResourceId( _
624225)
i(8) = StringTable5.GetResourceId( _
624377)
i(6) = StringTable5.GetResourceId( _
683066)
i(2) = StringTable5.GetResourceId( _
683210)
i(3) = StringTable5.GetResourceId( _
683327)
i(4) = StringTable5.GetResourceId( _
683436)
i(7) = StringTable5.GetResourceId( _
683574)
i(305) = StringTable5.GetResourceId( _
683691)
i(291) = StringTable5.GetResourceId( _
421752)
i(292) = StringTable5.GetResourceId( _
564399)
i(293) = StringTable5.GetResourceId( _
564488)
i(294) = StringTable5.GetResourceId( _
564579)
i(306) = StringTable5.GetResourceId( _
564670)
i(307) = StringTable5.GetResourceId( _
683887)
i(302) = StringTable5.GetResourceId( _
564868)
i(45) = StringTable5.GetResourceId( _
442331)
i(295) = StringTable5.GetResourceId( _
459480)
i(11) = StringTable5.GetResourceId( _
684004)
i(163) = StringTable5.GetResourceId( _
684097)
i(47) = StringTable5.GetResourceId( _
499682)
i(28) = StringTable5.GetResourceId( _
499771)
i(112) = StringTable5.GetResourceId( _
499888)
i(12) = StringTable5.GetResourceId( _
499957)
i(20) = StringTable5.GetResourceId( _
491869)
i(21) = StringTable5.GetResourceId( _
555127)
i(22) = StringTable5.GetResourceId( _
684182)
i(46) = StringTable5.GetResourceId( _
662950)
i(13) = StringTable5.GetResourceId( _
492322)
i(296) = StringTable5.GetResourceId( _
444190)
i(297) = StringTable5.GetResourceId( _
452971)
i(298) = StringTable5.GetResourceId( _
565316)
i(300) = StringTable5.GetResourceId( _
565395)
i(301) = StringTable5.GetResourceId( _
622939)
i(15) = StringTable5.GetResourceId( _
444752)
i(27) = StringTable5.GetResourceId( _
444853)
i(23) = StringTable5.GetResourceId( _
684265)
i(24) = StringTable5.GetResourceId( _
684386)
i(26) = StringTable5.GetResourceId( _
445180)
i(16) = StringTable5.GetResourceId( _
445297)
i(17) = StringTable5.GetResourceId( _
445366)
i(25) = StringTable5.GetResourceId( _
445445)
i(150) = StringTable5.GetResourceId( _
477095)
i(156) = StringTable5.GetResourceId( _
477202)
i(154) = StringTable5.GetResourceId( _
477309)
i(155) = StringTable5.GetResourceId( _
477404)
i(157) = StringTable5.GetResourceId( _
684491)
i(151) = StringTable5.GetResourceId( _
684588)
i(152) = StringTable5.GetResourceId( _
684695)
i(153) = StringTable5.GetResourceId( _
684802)
i(290) = StringTable5.GetResourceId( _
485027)
i(18) = StringTable5.GetResourceId( _
485144)
i(19) = StringTable5.GetResourceId( _
620687)

		Case 149
e = StringTable5.GetResourceId( _
457693)
g = 307
ReDim i(g)
i(1) = StringTable5.GetResourceId( _
684889)
i(9) = StringTable5.GetResourceId( _
656413)
i(8) = StringTable5.GetResourceId( _
656565)
i(6) = StringTable5.GetResourceId( _
656699)
i(117) = StringTable5.GetResourceId( _
656867)
i(118) = StringTable5.GetResourceId( _
657031)
i(2) = StringTable5.GetResourceId( _
685043)
i(3) = StringTable5.GetResourceId( _
685160)
i(4) = StringTable5.GetResourceId( _
685312)
i(112) = StringTable5.GetResourceId( _
685470)
i(123) = StringTable5.GetResourceId( _
657760)
i(7) = StringTable5.GetResourceId( _
685630)
i(10) = StringTable5.GetResourceId( _
657980)
i(291) = StringTable5.GetResourceId( _
421752)
i(292) = StringTable5.GetResourceId( _
564399)
i(293) = StringTable5.GetResourceId( _
564488)
i(294) = StringTable5.GetResourceId( _
658103)
i(306) = StringTable5.GetResourceId( _
658194)
i(307) = StringTable5.GetResourceId( _
658293)
i(302) = StringTable5.GetResourceId( _
658400)
' Slots 45, 295, 296, 297, 298, 300, 15, 27, 26, 16, 17 and 25 use the same resources in every
' case except 199.
i(45) = StringTable5.GetResourceId( _
442331)
i(295) = StringTable5.GetResourceId( _
459480)
i(11) = StringTable5.GetResourceId( _
459581)
i(170) = StringTable5.GetResourceId( _
459674)
i(47) = StringTable5.GetResourceId( _
459759)
i(28) = StringTable5.GetResourceId( _
618718)
i(144) = StringTable5.GetResourceId( _
459963)
i(12) = StringTable5.GetResourceId( _
460032)
i(20) = StringTable5.GetResourceId( _
658477)
i(21) = StringTable5.GetResourceId( _
658607)
i(22) = StringTable5.GetResourceId( _
658716)
i(13) = StringTable5.GetResourceId( _
658868)
i(296) = StringTable5.GetResourceId( _
444190)
i(297) = StringTable5.GetResourceId( _
452971)
i(298) = StringTable5.GetResourceId( _
565316)
i(300) = StringTable5.GetResourceId( _
565395)
i(301) = StringTable5.GetResourceId( _
565492)
i(15) = StringTable5.GetResourceId( _
444752)
i(27) = StringTable5.GetResourceId( _
444853)
i(23) = StringTable5.GetResourceId( _
658951)
i(24) = StringTable5.GetResourceId( _
659072)
i(26) = StringTable5.GetResourceId( _
445180)
i(16) = StringTable5.GetResourceId( _
445297)
i(17) = StringTable5.GetResourceId( _
445366)
i(25) = StringTable5.GetResourceId( _
445445)
i(150) = StringTable5.GetResourceId( _
659177)
i(157) = StringTable5.GetResourceId( _
659284)
i(158) = StringTable5.GetResourceId( _
659389)
i(155) = StringTable5.GetResourceId( _
659494)
i(156) = StringTable5.GetResourceId( _
659589)
i(159) = StringTable5.GetResourceId( _
685735)
i(151) = StringTable5.GetResourceId( _
685832)
i(152) = StringTable5.GetResourceId( _
685949)
i(153) = StringTable5.GetResourceId( _
686056)
' Only this case among the 307-bound screens fills slot 154, so for 250, 252 and 150 it stays
' Nothing.
i(154) = StringTable5.GetResourceId( _
686167)
i(290) = StringTable5.GetResourceId( _
485027)
i(18) = StringTable5.GetResourceId( _
485144)
i(19) = StringTable5.GetResourceId( _
620687)

		Case 150
e = StringTable5.GetResourceId( _
457693)
g = 307
ReDim i(g)
' Most entries here repeat the resources of case 250. Slots 1, 2, 3, 7, 12, 20 to 22, 305, 159 and
' 151 to 153 differ.
i(1) = StringTable5.GetResourceId( _
686278)
i(9) = StringTable5.GetResourceId( _
560404)
i(8) = StringTable5.GetResourceId( _
680936)
i(6) = StringTable5.GetResourceId( _
681070)
i(117) = StringTable5.GetResourceId( _
681238)
i(118) = StringTable5.GetResourceId( _
561024)
i(2) = StringTable5.GetResourceId( _
686416)
i(3) = StringTable5.GetResourceId( _
686539)
i(4) = StringTable5.GetResourceId( _
681641)
i(7) = StringTable5.GetResourceId( _
686644)
i(305) = StringTable5.GetResourceId( _
686749)
i(291) = StringTable5.GetResourceId( _
421752)
i(292) = StringTable5.GetResourceId( _
564399)
i(293) = StringTable5.GetResourceId( _
564488)
i(294) = StringTable5.GetResourceId( _
658103)
i(306) = StringTable5.GetResourceId( _
682078)
i(307) = StringTable5.GetResourceId( _
682159)
i(302) = StringTable5.GetResourceId( _
658400)
i(45) = StringTable5.GetResourceId( _
442331)
i(295) = StringTable5.GetResourceId( _
459480)
i(11) = StringTable5.GetResourceId( _
459581)
i(170) = StringTable5.GetResourceId( _
459674)
i(47) = StringTable5.GetResourceId( _
459759)
i(28) = StringTable5.GetResourceId( _
618718)
i(144) = StringTable5.GetResourceId( _
459963)
' Slot 12 uses a resource of its own here, while cases 250 and 149 share another.
i(12) = StringTable5.GetResourceId( _
686945)
i(20) = StringTable5.GetResourceId( _
687022)
i(21) = StringTable5.GetResourceId( _
687152)
i(22) = StringTable5.GetResourceId( _
687261)
i(13) = StringTable5.GetResourceId( _
476697)
i(296) = StringTable5.GetResourceId( _
444190)
i(297) = StringTable5.GetResourceId( _
452971)
i(298) = StringTable5.GetResourceId( _
565316)
i(300) = StringTable5.GetResourceId( _
565395)
i(301) = StringTable5.GetResourceId( _
565492)
i(15) = StringTable5.GetResourceId( _
444752)
i(27) = StringTable5.GetResourceId( _
444853)
i(23) = StringTable5.GetResourceId( _
682385)
i(24) = StringTable5.GetResourceId( _
682506)
i(26) = StringTable5.GetResourceId( _
445180)
i(16) = StringTable5.GetResourceId( _
445297)
i(17) = StringTable5.GetResourceId( _
445366)
i(25) = StringTable5.GetResourceId( _
445445)
i(150) = StringTable5.GetResourceId( _
659177)
i(157) = StringTable5.GetResourceId( _
659284)
i(158) = StringTable5.GetResourceId( _
659389)
i(155) = StringTable5.GetResourceId( _
659494)
i(156) = StringTable5.GetResourceId( _
659589)
i(159) = StringTable5.GetResourceId( _
685735)
i(151) = StringTable5.GetResourceId( _
687393)
i(152) = StringTable5.GetResourceId( _
687512)
i(153) = StringTable5.GetResourceId( _
687623)
i(290) = StringTable5.GetResourceId( _
485027)
i(18) = StringTable5.GetResourceId( _
485144)
i(19) = StringTable5.GetResourceId( _
620687)

	End Select
End Sub

End Module
End Namespace
