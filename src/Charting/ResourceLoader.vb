' Turns a screen or procedure number into a title, an array of label texts and that array's
' highest index, and hands all three back through ByRef parameters. A single Select Case picks the
' branch. Each branch sets the title, sets the bound, reallocates the array to that bound and then
' fills selected slots with values from StringTable5.GetResourceId. The bound is 311, 114 or 307
' depending on the branch, and any slot not assigned stays Nothing. Callers must index labels with
' the bound returned by the same call and must expect Nothing in the gaps.
Namespace Charting
''' <summary>
''' Members of a Module are implicitly Shared, so LoadStrings is called by name without creating an
''' instance.
''' </summary>
Module ResourceLoader

''' <summary>
''' Sets title, the upper bound upperBound and the label array labels for screen or procedure
''' number panelNumber. panelNumber is only read. Index 0 of labels is never filled in any
''' case, so numbering effectively starts at 1. Several cases repeat the same resource for a slot,
''' so changing a shared text means updating every case that repeats it.
''' </summary>
Public Sub LoadStrings(ByRef panelNumber As Integer, ByRef title As String, ByRef upperBound As Integer, ByRef labels() As String)
	' There is no Case Else. For a number not listed here, title, upperBound and labels all keep the
	' values the caller passed in, including a previous screen's array.
	Select Case panelNumber
		' Cases 158 and 159 use the widest layout. Apart from the gap the comment below mentions,
		' this case also leaves slots 14, 299 and 303 to 307 as Nothing. Code that reads labels
		' must treat Nothing as "no label here" rather than assume every index up to the bound has
		' text.
		Case 158
' Resource 457693 is the title for every case except 199. Changing the title of one of these six
' screens therefore means giving that case its own number, not editing the shared resource.
title = StringTable5.GetResourceId( _
457693)
' upperBound is the highest valid index, not a count. The largest slot this case fills is 310, so
' labels(311) exists but stays Nothing here.
upperBound = 311
' ReDim without Preserve discards whatever array the caller passed in and makes a new one of
' upperBound + 1 elements (indices 0 to 311), all Nothing. Only the slots assigned below get text,
' so gaps such as 29 to 44 stay Nothing. This line must follow the assignment of upperBound and come
' before any labels(...) assignment.
ReDim labels(upperBound)
' Every assignment is a separate call. If a call throws partway through and the caller passed
' plain variables, those variables already hold the new title and bound and a partly filled array.
' Slots 1 to 10 here use resources found in no other case.
labels(1) = StringTable5.GetResourceId( _
666986)
labels(9) = StringTable5.GetResourceId( _
667136)
labels(8) = StringTable5.GetResourceId( _
667288)
labels(6) = StringTable5.GetResourceId( _
667420)
labels(117) = StringTable5.GetResourceId( _
667578)
labels(4) = StringTable5.GetResourceId( _
667722)
labels(2) = StringTable5.GetResourceId( _
667854)
labels(3) = StringTable5.GetResourceId( _
667986)
labels(115) = StringTable5.GetResourceId( _
668128)
labels(118) = StringTable5.GetResourceId( _
668225)
labels(5) = StringTable5.GetResourceId( _
668322)
labels(10) = StringTable5.GetResourceId( _
668427)
labels(7) = StringTable5.GetResourceId( _
668552)
' Resource 421752 goes to labels(291) in every case whose bound is 307 or 311, so slot 291 holds
' the same text on six screens.
labels(291) = StringTable5.GetResourceId( _
421752)
labels(292) = StringTable5.GetResourceId( _
668671)
labels(293) = StringTable5.GetResourceId( _
668760)
labels(294) = StringTable5.GetResourceId( _
668851)
labels(308) = StringTable5.GetResourceId( _
668942)
labels(310) = StringTable5.GetResourceId( _
669051)
labels(309) = StringTable5.GetResourceId( _
669172)
labels(302) = StringTable5.GetResourceId( _
669265)
labels(45) = StringTable5.GetResourceId( _
442331)
labels(295) = StringTable5.GetResourceId( _
459480)
labels(11) = StringTable5.GetResourceId( _
459581)
' Resources 459674 and 459963 land in slots 161 and 112 here. Cases 250, 149 and 150 put those
' same resources in slots 170 and 144, so the same index means different text depending on which
' screen was loaded.
labels(161) = StringTable5.GetResourceId( _
459674)
labels(47) = StringTable5.GetResourceId( _
459759)
labels(28) = StringTable5.GetResourceId( _
476199)
labels(112) = StringTable5.GetResourceId( _
459963)
labels(12) = StringTable5.GetResourceId( _
460032)
labels(20) = StringTable5.GetResourceId( _
669342)
labels(21) = StringTable5.GetResourceId( _
555127)
labels(22) = StringTable5.GetResourceId( _
669472)
labels(46) = StringTable5.GetResourceId( _
492235)
labels(13) = StringTable5.GetResourceId( _
492322)
' Slots 296, 297, 298 and 300 get the same resources in all six large cases. For labels(301),
' cases 158, 159 and 252 use 622939, while 250, 149 and 150 use 565492.
labels(296) = StringTable5.GetResourceId( _
444190)
labels(297) = StringTable5.GetResourceId( _
452971)
labels(298) = StringTable5.GetResourceId( _
565316)
labels(300) = StringTable5.GetResourceId( _
565395)
labels(301) = StringTable5.GetResourceId( _
622939)
labels(15) = StringTable5.GetResourceId( _
444752)
labels(27) = StringTable5.GetResourceId( _
444853)
labels(23) = StringTable5.GetResourceId( _
669551)
labels(24) = StringTable5.GetResourceId( _
669672)
' Slots 15, 16, 17, 25, 26 and 27 receive identical resources in all six large cases, so text
' changes to these slots need no per-screen edits.
labels(26) = StringTable5.GetResourceId( _
445180)
labels(16) = StringTable5.GetResourceId( _
445297)
labels(17) = StringTable5.GetResourceId( _
445366)
labels(25) = StringTable5.GetResourceId( _
445445)
labels(150) = StringTable5.GetResourceId( _
669777)
labels(153) = StringTable5.GetResourceId( _
669884)
labels(154) = StringTable5.GetResourceId( _
669993)
labels(155) = StringTable5.GetResourceId( _
670102)
labels(156) = StringTable5.GetResourceId( _
670197)
labels(157) = StringTable5.GetResourceId( _
670288)
labels(151) = StringTable5.GetResourceId( _
670383)
labels(152) = StringTable5.GetResourceId( _
670470)
labels(290) = StringTable5.GetResourceId( _
556956)
' In cases 158 and 159, labels(290), labels(18) and labels(19) use 556956, 557075 and 557164. The
' other four large cases use 485027, 485144 and 620687 for the same slots.
labels(18) = StringTable5.GetResourceId( _
557075)
labels(19) = StringTable5.GetResourceId( _
557164)

		' Case 159 keeps bound 311 and fills everything case 158 fills. It adds slots 123, 128,
		' 142 and 311, while slot 14 and slots 303 to 307 still stay Nothing.
		Case 159
' This title resource is the same as case 158's, so both screens get the same title.
title = StringTable5.GetResourceId( _
457693)
upperBound = 311
ReDim labels(upperBound)
' Case 159 fills the same slot layout as case 158, mostly with different resources. The shared
' block from labels(45) onward repeats many of the same resources.
labels(1) = StringTable5.GetResourceId( _
670557)
labels(9) = StringTable5.GetResourceId( _
670707)
labels(8) = StringTable5.GetResourceId( _
670859)
labels(6) = StringTable5.GetResourceId( _
670991)
labels(117) = StringTable5.GetResourceId( _
671149)
labels(4) = StringTable5.GetResourceId( _
671293)
labels(2) = StringTable5.GetResourceId( _
671425)
labels(3) = StringTable5.GetResourceId( _
671555)
labels(115) = StringTable5.GetResourceId( _
671697)
labels(118) = StringTable5.GetResourceId( _
671790)
' Slots 128 and 142 are filled only in this case. For the bound-307 screens they stay Nothing, and
' for case 199 they lie past its bound of 114.
labels(128) = StringTable5.GetResourceId( _
671887)
labels(142) = StringTable5.GetResourceId( _
671986)
labels(5) = StringTable5.GetResourceId( _
672087)
labels(10) = StringTable5.GetResourceId( _
672202)
' labels(123) is filled only here and in case 149.
labels(123) = StringTable5.GetResourceId( _
672305)
labels(7) = StringTable5.GetResourceId( _
672408)
labels(291) = StringTable5.GetResourceId( _
421752)
labels(292) = StringTable5.GetResourceId( _
672527)
labels(293) = StringTable5.GetResourceId( _
672616)
labels(294) = StringTable5.GetResourceId( _
672707)
labels(308) = StringTable5.GetResourceId( _
672798)
labels(310) = StringTable5.GetResourceId( _
672907)
labels(309) = StringTable5.GetResourceId( _
673028)
' This is the top slot allowed by upperBound = 311. An index above upperBound throws
' IndexOutOfRangeException, so a new label past it needs upperBound raised first. It uses the same
' resource as labels(309) of case 158.
labels(311) = StringTable5.GetResourceId( _
669172)
labels(302) = StringTable5.GetResourceId( _
673121)
labels(45) = StringTable5.GetResourceId( _
442331)
labels(295) = StringTable5.GetResourceId( _
459480)
labels(11) = StringTable5.GetResourceId( _
459581)
labels(161) = StringTable5.GetResourceId( _
459674)
labels(47) = StringTable5.GetResourceId( _
459759)
labels(28) = StringTable5.GetResourceId( _
476199)
labels(112) = StringTable5.GetResourceId( _
459963)
labels(12) = StringTable5.GetResourceId( _
460032)
' From labels(45) onward, only slots 20, 23, 24, 151, 152, 156 and 157 take a different resource
' than in case 158. The 491869 used here for slot 20 also appears in case 252.
labels(20) = StringTable5.GetResourceId( _
491869)
labels(21) = StringTable5.GetResourceId( _
555127)
labels(22) = StringTable5.GetResourceId( _
669472)
labels(46) = StringTable5.GetResourceId( _
492235)
labels(13) = StringTable5.GetResourceId( _
492322)
labels(296) = StringTable5.GetResourceId( _
444190)
labels(297) = StringTable5.GetResourceId( _
452971)
labels(298) = StringTable5.GetResourceId( _
565316)
labels(300) = StringTable5.GetResourceId( _
565395)
labels(301) = StringTable5.GetResourceId( _
622939)
labels(15) = StringTable5.GetResourceId( _
444752)
labels(27) = StringTable5.GetResourceId( _
444853)
labels(23) = StringTable5.GetResourceId( _
673198)
labels(24) = StringTable5.GetResourceId( _
673319)
labels(26) = StringTable5.GetResourceId( _
445180)
labels(16) = StringTable5.GetResourceId( _
445297)
labels(17) = StringTable5.GetResourceId( _
445366)
labels(25) = StringTable5.GetResourceId( _
445445)
labels(150) = StringTable5.GetResourceId( _
669777)
labels(153) = StringTable5.GetResourceId( _
669884)
labels(154) = StringTable5.GetResourceId( _
669993)
labels(155) = StringTable5.GetResourceId( _
670102)
labels(156) = StringTable5.GetResourceId( _
673424)
labels(157) = StringTable5.GetResourceId( _
673515)
labels(151) = StringTable5.GetResourceId( _
673610)
labels(152) = StringTable5.GetResourceId( _
673697)
labels(290) = StringTable5.GetResourceId( _
556956)
labels(18) = StringTable5.GetResourceId( _
557075)
labels(19) = StringTable5.GetResourceId( _
557164)

		' Case 199 is a separate layout with its own title resource and a bound of 114. None of
		' its resource numbers appear in any other case, so its slot numbers do not line up with
		' those of the other screens.
		Case 199
title = StringTable5.GetResourceId( _
673784)
' This case has its own, smaller bound. 114 matches its highest slot, labels(114), giving 115
' elements, so readers must not index past 114 for this screen.
upperBound = 114
ReDim labels(upperBound)
' labels(2) is never assigned in this case, so index 2 is Nothing even though indices 1 and 3 have
' text. Assignment order has no effect on the result, because no slot is written twice within a
' case.
labels(109) = StringTable5.GetResourceId( _
673865)
labels(1) = StringTable5.GetResourceId( _
673999)
labels(3) = StringTable5.GetResourceId( _
674068)
labels(103) = StringTable5.GetResourceId( _
674200)
labels(104) = StringTable5.GetResourceId( _
674295)
labels(80) = StringTable5.GetResourceId( _
674447)
labels(7) = StringTable5.GetResourceId( _
674540)
labels(8) = StringTable5.GetResourceId( _
674655)
labels(9) = StringTable5.GetResourceId( _
674766)
labels(10) = StringTable5.GetResourceId( _
674869)
labels(6) = StringTable5.GetResourceId( _
674964)
labels(11) = StringTable5.GetResourceId( _
675071)
labels(13) = StringTable5.GetResourceId( _
675162)
labels(12) = StringTable5.GetResourceId( _
675259)
labels(5) = StringTable5.GetResourceId( _
675366)
labels(14) = StringTable5.GetResourceId( _
675496)
labels(15) = StringTable5.GetResourceId( _
675605)
labels(16) = StringTable5.GetResourceId( _
675702)
labels(17) = StringTable5.GetResourceId( _
675815)
labels(18) = StringTable5.GetResourceId( _
675914)
labels(19) = StringTable5.GetResourceId( _
676009)
labels(36) = StringTable5.GetResourceId( _
676100)
labels(20) = StringTable5.GetResourceId( _
676215)
labels(91) = StringTable5.GetResourceId( _
676300)
labels(101) = StringTable5.GetResourceId( _
676395)
labels(110) = StringTable5.GetResourceId( _
676472)
labels(111) = StringTable5.GetResourceId( _
676545)
labels(112) = StringTable5.GetResourceId( _
676612)
labels(78) = StringTable5.GetResourceId( _
676689)
labels(34) = StringTable5.GetResourceId( _
676845)
labels(35) = StringTable5.GetResourceId( _
676966)
labels(33) = StringTable5.GetResourceId( _
677083)
labels(31) = StringTable5.GetResourceId( _
677190)
labels(32) = StringTable5.GetResourceId( _
677283)
labels(81) = StringTable5.GetResourceId( _
677362)
labels(83) = StringTable5.GetResourceId( _
677508)
labels(102) = StringTable5.GetResourceId( _
677646)
labels(84) = StringTable5.GetResourceId( _
677790)
labels(85) = StringTable5.GetResourceId( _
677924)
labels(90) = StringTable5.GetResourceId( _
678015)
labels(86) = StringTable5.GetResourceId( _
678116)
labels(88) = StringTable5.GetResourceId( _
678211)
labels(87) = StringTable5.GetResourceId( _
678320)
labels(89) = StringTable5.GetResourceId( _
678391)
labels(30) = StringTable5.GetResourceId( _
678525)
labels(4) = StringTable5.GetResourceId( _
678640)
labels(108) = StringTable5.GetResourceId( _
678804)
labels(105) = StringTable5.GetResourceId( _
678895)
labels(28) = StringTable5.GetResourceId( _
679045)
labels(29) = StringTable5.GetResourceId( _
679134)
labels(24) = StringTable5.GetResourceId( _
679207)
labels(21) = StringTable5.GetResourceId( _
679294)
labels(22) = StringTable5.GetResourceId( _
679395)
labels(23) = StringTable5.GetResourceId( _
679512)
labels(25) = StringTable5.GetResourceId( _
679629)
labels(26) = StringTable5.GetResourceId( _
679732)
labels(27) = StringTable5.GetResourceId( _
679837)
labels(92) = StringTable5.GetResourceId( _
679942)
labels(93) = StringTable5.GetResourceId( _
680033)
labels(94) = StringTable5.GetResourceId( _
680120)
labels(96) = StringTable5.GetResourceId( _
680215)
labels(95) = StringTable5.GetResourceId( _
680369)
labels(113) = StringTable5.GetResourceId( _
680478)
' Slots 53 and 54 are the only ones filled between 37 and 77. Indices 37 to 52 and 55 to 77 stay
' Nothing.
labels(53) = StringTable5.GetResourceId( _
680545)
labels(54) = StringTable5.GetResourceId( _
680622)
' Besides the ranges noted above, indices 79, 82, 97 to 100, 106 and 107 are also left Nothing in
' this case.
labels(114) = StringTable5.GetResourceId( _
680711)

		' Cases 250 and 150 fill exactly the same slots. They differ only in the resources for
		' slots 1, 2, 3, 7, 12, 20, 21, 22, 151, 152, 153, 159 and 305; every other slot reads the
		' same on both screens.
		Case 250
title = StringTable5.GetResourceId( _
457693)
' From here on, the bound is 307, and labels(307) is the highest slot filled. Slots 308 to 311 used
' by cases 158 and 159 do not exist in this array, so reading labels(310) after loading this screen
' throws IndexOutOfRangeException.
upperBound = 307
ReDim labels(upperBound)
' Slots 5, 10, 46 and 154 are not assigned in this case, although case 158 fills all four.
labels(1) = StringTable5.GetResourceId( _
680798)
labels(9) = StringTable5.GetResourceId( _
560404)
labels(8) = StringTable5.GetResourceId( _
680936)
labels(6) = StringTable5.GetResourceId( _
681070)
labels(117) = StringTable5.GetResourceId( _
681238)
labels(118) = StringTable5.GetResourceId( _
561024)
labels(2) = StringTable5.GetResourceId( _
681402)
labels(3) = StringTable5.GetResourceId( _
681536)
labels(4) = StringTable5.GetResourceId( _
681641)
labels(7) = StringTable5.GetResourceId( _
681779)
' labels(305) is filled by cases 250, 252 and 150, but not by case 149.
labels(305) = StringTable5.GetResourceId( _
681884)
labels(291) = StringTable5.GetResourceId( _
421752)
labels(292) = StringTable5.GetResourceId( _
564399)
labels(293) = StringTable5.GetResourceId( _
564488)
labels(294) = StringTable5.GetResourceId( _
658103)
labels(306) = StringTable5.GetResourceId( _
682078)
labels(307) = StringTable5.GetResourceId( _
682159)
labels(302) = StringTable5.GetResourceId( _
658400)
labels(45) = StringTable5.GetResourceId( _
442331)
labels(295) = StringTable5.GetResourceId( _
459480)
labels(11) = StringTable5.GetResourceId( _
459581)
labels(170) = StringTable5.GetResourceId( _
459674)
labels(47) = StringTable5.GetResourceId( _
459759)
labels(28) = StringTable5.GetResourceId( _
618718)
labels(144) = StringTable5.GetResourceId( _
459963)
labels(12) = StringTable5.GetResourceId( _
460032)
labels(20) = StringTable5.GetResourceId( _
564945)
labels(21) = StringTable5.GetResourceId( _
682276)
labels(22) = StringTable5.GetResourceId( _
565184)
labels(13) = StringTable5.GetResourceId( _
476697)
labels(296) = StringTable5.GetResourceId( _
444190)
labels(297) = StringTable5.GetResourceId( _
452971)
labels(298) = StringTable5.GetResourceId( _
565316)
labels(300) = StringTable5.GetResourceId( _
565395)
labels(301) = StringTable5.GetResourceId( _
565492)
labels(15) = StringTable5.GetResourceId( _
444752)
labels(27) = StringTable5.GetResourceId( _
444853)
labels(23) = StringTable5.GetResourceId( _
682385)
labels(24) = StringTable5.GetResourceId( _
682506)
labels(26) = StringTable5.GetResourceId( _
445180)
labels(16) = StringTable5.GetResourceId( _
445297)
labels(17) = StringTable5.GetResourceId( _
445366)
labels(25) = StringTable5.GetResourceId( _
445445)
labels(150) = StringTable5.GetResourceId( _
659177)
labels(157) = StringTable5.GetResourceId( _
659284)
labels(158) = StringTable5.GetResourceId( _
659389)
labels(155) = StringTable5.GetResourceId( _
659494)
labels(156) = StringTable5.GetResourceId( _
659589)
labels(159) = StringTable5.GetResourceId( _
607206)
labels(151) = StringTable5.GetResourceId( _
682611)
labels(152) = StringTable5.GetResourceId( _
682722)
labels(153) = StringTable5.GetResourceId( _
682833)
labels(290) = StringTable5.GetResourceId( _
485027)
labels(18) = StringTable5.GetResourceId( _
485144)
labels(19) = StringTable5.GetResourceId( _
620687)

		' Case 252 sits between the two groups. Like 158 and 159, it fills slots 46 and 112 and
		' uses 622939 for labels(301). Like 250, it fills 305, 306 and 307 within bound 307.
		Case 252
title = StringTable5.GetResourceId( _
457693)
upperBound = 307
ReDim labels(upperBound)
' Unlike cases 250, 149 and 150, this case fills neither labels(117) nor labels(118), so both stay
' Nothing. It uses slots 163 and 112 where those cases use 170 and 144.
labels(1) = StringTable5.GetResourceId( _
682920)
labels(9) = StringTable5.GetResourceId( _
624225)
labels(8) = StringTable5.GetResourceId( _
624377)
labels(6) = StringTable5.GetResourceId( _
683066)
labels(2) = StringTable5.GetResourceId( _
683210)
labels(3) = StringTable5.GetResourceId( _
683327)
labels(4) = StringTable5.GetResourceId( _
683436)
labels(7) = StringTable5.GetResourceId( _
683574)
labels(305) = StringTable5.GetResourceId( _
683691)
labels(291) = StringTable5.GetResourceId( _
421752)
labels(292) = StringTable5.GetResourceId( _
564399)
labels(293) = StringTable5.GetResourceId( _
564488)
labels(294) = StringTable5.GetResourceId( _
564579)
labels(306) = StringTable5.GetResourceId( _
564670)
labels(307) = StringTable5.GetResourceId( _
683887)
labels(302) = StringTable5.GetResourceId( _
564868)
labels(45) = StringTable5.GetResourceId( _
442331)
labels(295) = StringTable5.GetResourceId( _
459480)
' Slots 11, 47, 28, 112 and 12 each get a resource used nowhere else. The other large cases mostly
' share one resource per slot for these indices.
labels(11) = StringTable5.GetResourceId( _
684004)
labels(163) = StringTable5.GetResourceId( _
684097)
labels(47) = StringTable5.GetResourceId( _
499682)
labels(28) = StringTable5.GetResourceId( _
499771)
labels(112) = StringTable5.GetResourceId( _
499888)
labels(12) = StringTable5.GetResourceId( _
499957)
labels(20) = StringTable5.GetResourceId( _
491869)
labels(21) = StringTable5.GetResourceId( _
555127)
labels(22) = StringTable5.GetResourceId( _
684182)
labels(46) = StringTable5.GetResourceId( _
662950)
labels(13) = StringTable5.GetResourceId( _
492322)
labels(296) = StringTable5.GetResourceId( _
444190)
labels(297) = StringTable5.GetResourceId( _
452971)
labels(298) = StringTable5.GetResourceId( _
565316)
labels(300) = StringTable5.GetResourceId( _
565395)
labels(301) = StringTable5.GetResourceId( _
622939)
labels(15) = StringTable5.GetResourceId( _
444752)
labels(27) = StringTable5.GetResourceId( _
444853)
labels(23) = StringTable5.GetResourceId( _
684265)
labels(24) = StringTable5.GetResourceId( _
684386)
labels(26) = StringTable5.GetResourceId( _
445180)
labels(16) = StringTable5.GetResourceId( _
445297)
labels(17) = StringTable5.GetResourceId( _
445366)
labels(25) = StringTable5.GetResourceId( _
445445)
' Slots 150 and 154 to 156 use resources 477095 to 477404, which appear only in this case. Slots
' 158 and 159, filled by cases 250, 149 and 150, stay Nothing here.
labels(150) = StringTable5.GetResourceId( _
477095)
labels(156) = StringTable5.GetResourceId( _
477202)
labels(154) = StringTable5.GetResourceId( _
477309)
labels(155) = StringTable5.GetResourceId( _
477404)
labels(157) = StringTable5.GetResourceId( _
684491)
labels(151) = StringTable5.GetResourceId( _
684588)
labels(152) = StringTable5.GetResourceId( _
684695)
labels(153) = StringTable5.GetResourceId( _
684802)
labels(290) = StringTable5.GetResourceId( _
485027)
labels(18) = StringTable5.GetResourceId( _
485144)
labels(19) = StringTable5.GetResourceId( _
620687)

		' Case 149 fills both labels(112) and labels(144), and also slots 10 and 123. It is the
		' only bound-307 case that leaves labels(305) as Nothing.
		Case 149
title = StringTable5.GetResourceId( _
457693)
upperBound = 307
ReDim labels(upperBound)
labels(1) = StringTable5.GetResourceId( _
684889)
labels(9) = StringTable5.GetResourceId( _
656413)
labels(8) = StringTable5.GetResourceId( _
656565)
labels(6) = StringTable5.GetResourceId( _
656699)
labels(117) = StringTable5.GetResourceId( _
656867)
labels(118) = StringTable5.GetResourceId( _
657031)
labels(2) = StringTable5.GetResourceId( _
685043)
labels(3) = StringTable5.GetResourceId( _
685160)
labels(4) = StringTable5.GetResourceId( _
685312)
' The 685470 given to labels(112) here is used in no other case. The shared resource 459963 still
' goes to slot 144 further down.
labels(112) = StringTable5.GetResourceId( _
685470)
labels(123) = StringTable5.GetResourceId( _
657760)
labels(7) = StringTable5.GetResourceId( _
685630)
labels(10) = StringTable5.GetResourceId( _
657980)
labels(291) = StringTable5.GetResourceId( _
421752)
labels(292) = StringTable5.GetResourceId( _
564399)
labels(293) = StringTable5.GetResourceId( _
564488)
labels(294) = StringTable5.GetResourceId( _
658103)
' Slots 306 and 307 get 658194 and 658293 here. Cases 250 and 150 share a different pair, and case
' 252 uses yet another.
labels(306) = StringTable5.GetResourceId( _
658194)
labels(307) = StringTable5.GetResourceId( _
658293)
labels(302) = StringTable5.GetResourceId( _
658400)
labels(45) = StringTable5.GetResourceId( _
442331)
labels(295) = StringTable5.GetResourceId( _
459480)
labels(11) = StringTable5.GetResourceId( _
459581)
labels(170) = StringTable5.GetResourceId( _
459674)
labels(47) = StringTable5.GetResourceId( _
459759)
labels(28) = StringTable5.GetResourceId( _
618718)
labels(144) = StringTable5.GetResourceId( _
459963)
labels(12) = StringTable5.GetResourceId( _
460032)
' labels(20), labels(21), labels(22) and labels(13) all use resources found only in this case.
labels(20) = StringTable5.GetResourceId( _
658477)
labels(21) = StringTable5.GetResourceId( _
658607)
labels(22) = StringTable5.GetResourceId( _
658716)
labels(13) = StringTable5.GetResourceId( _
658868)
labels(296) = StringTable5.GetResourceId( _
444190)
labels(297) = StringTable5.GetResourceId( _
452971)
labels(298) = StringTable5.GetResourceId( _
565316)
labels(300) = StringTable5.GetResourceId( _
565395)
labels(301) = StringTable5.GetResourceId( _
565492)
labels(15) = StringTable5.GetResourceId( _
444752)
labels(27) = StringTable5.GetResourceId( _
444853)
labels(23) = StringTable5.GetResourceId( _
658951)
labels(24) = StringTable5.GetResourceId( _
659072)
labels(26) = StringTable5.GetResourceId( _
445180)
labels(16) = StringTable5.GetResourceId( _
445297)
labels(17) = StringTable5.GetResourceId( _
445366)
labels(25) = StringTable5.GetResourceId( _
445445)
labels(150) = StringTable5.GetResourceId( _
659177)
labels(157) = StringTable5.GetResourceId( _
659284)
labels(158) = StringTable5.GetResourceId( _
659389)
labels(155) = StringTable5.GetResourceId( _
659494)
labels(156) = StringTable5.GetResourceId( _
659589)
' labels(159) shares 685735 with case 150, while case 250 uses 607206 for the same slot.
labels(159) = StringTable5.GetResourceId( _
685735)
labels(151) = StringTable5.GetResourceId( _
685832)
labels(152) = StringTable5.GetResourceId( _
685949)
labels(153) = StringTable5.GetResourceId( _
686056)
' labels(154) is filled here, as in cases 158, 159 and 252. Cases 250 and 150 leave it Nothing.
labels(154) = StringTable5.GetResourceId( _
686167)
labels(290) = StringTable5.GetResourceId( _
485027)
labels(18) = StringTable5.GetResourceId( _
485144)
labels(19) = StringTable5.GetResourceId( _
620687)

		' The title, bound and ReDim steps match case 250. The slot-by-slot differences from that
		' case are listed above case 250.
		Case 150
title = StringTable5.GetResourceId( _
457693)
upperBound = 307
ReDim labels(upperBound)
' Slots 9, 8, 6, 117, 118 and 4 reuse exactly the resources of case 250, not those of case 149.
labels(1) = StringTable5.GetResourceId( _
686278)
labels(9) = StringTable5.GetResourceId( _
560404)
labels(8) = StringTable5.GetResourceId( _
680936)
labels(6) = StringTable5.GetResourceId( _
681070)
labels(117) = StringTable5.GetResourceId( _
681238)
labels(118) = StringTable5.GetResourceId( _
561024)
labels(2) = StringTable5.GetResourceId( _
686416)
labels(3) = StringTable5.GetResourceId( _
686539)
labels(4) = StringTable5.GetResourceId( _
681641)
labels(7) = StringTable5.GetResourceId( _
686644)
labels(305) = StringTable5.GetResourceId( _
686749)
labels(291) = StringTable5.GetResourceId( _
421752)
labels(292) = StringTable5.GetResourceId( _
564399)
labels(293) = StringTable5.GetResourceId( _
564488)
labels(294) = StringTable5.GetResourceId( _
658103)
labels(306) = StringTable5.GetResourceId( _
682078)
labels(307) = StringTable5.GetResourceId( _
682159)
labels(302) = StringTable5.GetResourceId( _
658400)
labels(45) = StringTable5.GetResourceId( _
442331)
labels(295) = StringTable5.GetResourceId( _
459480)
labels(11) = StringTable5.GetResourceId( _
459581)
labels(170) = StringTable5.GetResourceId( _
459674)
labels(47) = StringTable5.GetResourceId( _
459759)
labels(28) = StringTable5.GetResourceId( _
618718)
labels(144) = StringTable5.GetResourceId( _
459963)
' Resource 686945 for labels(12) appears only here. The other large cases use 460032, except case
' 252, which uses 499957.
labels(12) = StringTable5.GetResourceId( _
686945)
labels(20) = StringTable5.GetResourceId( _
687022)
labels(21) = StringTable5.GetResourceId( _
687152)
labels(22) = StringTable5.GetResourceId( _
687261)
labels(13) = StringTable5.GetResourceId( _
476697)
labels(296) = StringTable5.GetResourceId( _
444190)
labels(297) = StringTable5.GetResourceId( _
452971)
labels(298) = StringTable5.GetResourceId( _
565316)
labels(300) = StringTable5.GetResourceId( _
565395)
labels(301) = StringTable5.GetResourceId( _
565492)
labels(15) = StringTable5.GetResourceId( _
444752)
labels(27) = StringTable5.GetResourceId( _
444853)
labels(23) = StringTable5.GetResourceId( _
682385)
labels(24) = StringTable5.GetResourceId( _
682506)
labels(26) = StringTable5.GetResourceId( _
445180)
labels(16) = StringTable5.GetResourceId( _
445297)
labels(17) = StringTable5.GetResourceId( _
445366)
labels(25) = StringTable5.GetResourceId( _
445445)
labels(150) = StringTable5.GetResourceId( _
659177)
labels(157) = StringTable5.GetResourceId( _
659284)
labels(158) = StringTable5.GetResourceId( _
659389)
labels(155) = StringTable5.GetResourceId( _
659494)
labels(156) = StringTable5.GetResourceId( _
659589)
labels(159) = StringTable5.GetResourceId( _
685735)
labels(151) = StringTable5.GetResourceId( _
687393)
labels(152) = StringTable5.GetResourceId( _
687512)
labels(153) = StringTable5.GetResourceId( _
687623)
labels(290) = StringTable5.GetResourceId( _
485027)
labels(18) = StringTable5.GetResourceId( _
485144)
' labels(18) is the last slot written in the last case. Once any case finishes, the caller's
' title, upperBound and labels reflect that case alone, with no values carried over from an
' earlier call.
labels(19) = StringTable5.GetResourceId( _
620687)

	End Select
End Sub

End Module
End Namespace
