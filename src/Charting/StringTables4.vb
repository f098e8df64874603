' Fills a caller's string array, a caption and an upper bound with text from
' StringTable5.GetResourceId for one of four language codes, 58 through 61. FillStringTable is the
' entry point. It sizes the array and writes the entries that all four codes share. It branches on
' the code for the entries that differ, and partway through it calls FillMessageStrings and
' FillLabelStrings to fill two blocks of indices. The two helpers index straight into the array,
' so they rely on FillStringTable's ReDim having already made it large enough. Any other language
' code leaves all three outputs untouched.
Namespace Charting
Module StringTables4
	
	
	''' <summary>
	''' Results come back through the ByRef caption, upperBound and texts parameters; language is
	''' only read, never written. The array is addressed by fixed slot numbers, so callers must read
	''' it by the same numbers. A slot that no branch assigns, such as 0, 5 or 14, stays Nothing.
	''' The whole body sits inside one Select, so a code outside 58–61, such as 57, returns without
	''' touching caption, upperBound or texts.
	''' </summary>
	Public Sub FillStringTable(ByRef language As Integer, ByRef caption As String, ByRef upperBound As Integer, ByRef texts() As String)
		Select Case language
			Case 58, 59, 60, 61
				caption = StringTable5.GetResourceId(389370)
				' 538 is both the value handed back and the bound used by the ReDim below, so the
				' array gets 539 slots, 0 through 538. The highest index written anywhere in this
				' module is 538, so it fits exactly, and any new slot above it needs this number
				' raised.
				upperBound = 538
				' ReDim without Preserve drops whatever the caller passed in, and because texts is
				' ByRef the caller's variable ends up referring to the new array. It has to run
				' before every assignment and before both helper calls, which would otherwise
				' write into the caller's original array or fail on a missing or shorter one.
				ReDim texts(upperBound)
				' Entries outside the nested Selects get the same argument for all four codes.
				texts(1) = StringTable5.GetResourceId(389570)
				texts(9) = StringTable5.GetResourceId(389910)
				texts(8) = StringTable5.GetResourceId(390060)
				texts(6) = StringTable5.GetResourceId(390147)
				texts(166) = StringTable5.GetResourceId(390264)
				
				' Slots 161 and 2–4 differ per code, and because the outer Select admits only
				' 58–61, Case Else here means code 61. Codes 58 and 59 have no assignment to slot
				' 532 anywhere in this module, so for them it stays Nothing, while 60 and 61 fill
				' it.
				Select Case language
					Case 58
						texts(161) = StringTable5.GetResourceId(390396)
						texts(2) = StringTable5.GetResourceId(390544)
						texts(3) = StringTable5.GetResourceId(390678)
						texts(4) = StringTable5.GetResourceId(390830)
						
					Case 59
						texts(161) = StringTable5.GetResourceId(390964)
						texts(2) = StringTable5.GetResourceId(391114)
						texts(3) = StringTable5.GetResourceId(391248)
						texts(4) = StringTable5.GetResourceId(391398)
						
					Case 60
						texts(161) = StringTable5.GetResourceId(391548)
						texts(2) = StringTable5.GetResourceId(391698)
						texts(3) = StringTable5.GetResourceId(391832)
						texts(4) = StringTable5.GetResourceId(391986)
						texts(532) = StringTable5.GetResourceId(392120)
						
					Case Else
						texts(161) = StringTable5.GetResourceId(392260)
						texts(2) = StringTable5.GetResourceId(392404)
						texts(3) = StringTable5.GetResourceId(392538)
						texts(4) = StringTable5.GetResourceId(392686)
						texts(532) = StringTable5.GetResourceId(392826)
				End Select
				texts(168) = StringTable5.GetResourceId(392943)
				texts(534) = StringTable5.GetResourceId(393070)
				
				' This group splits the codes in two: 58 and 59 share one set of seven slots, and
				' Case Else covers 60 and 61. For example, code 59 gets slot 7 from argument
				' 393163, and code 61 gets it from 394163.
				Select Case language
					Case 58, 59
						texts(7) = StringTable5.GetResourceId(393163)
						texts(10) = StringTable5.GetResourceId(393317)
						texts(179) = StringTable5.GetResourceId(393577)
						texts(180) = StringTable5.GetResourceId(393654)
						texts(163) = StringTable5.GetResourceId(393731)
						texts(303) = StringTable5.GetResourceId(393832)
						texts(533) = StringTable5.GetResourceId(393941)
						
					Case Else
						texts(7) = StringTable5.GetResourceId(394163)
						texts(10) = StringTable5.GetResourceId(394317)
						texts(179) = StringTable5.GetResourceId(394577)
						texts(180) = StringTable5.GetResourceId(394654)
						texts(163) = StringTable5.GetResourceId(394731)
						texts(303) = StringTable5.GetResourceId(394832)
						texts(533) = StringTable5.GetResourceId(394941)
				End Select
				texts(291) = StringTable5.GetResourceId(332161)
				texts(292) = StringTable5.GetResourceId(384211)
				texts(293) = StringTable5.GetResourceId(342715)
				texts(294) = StringTable5.GetResourceId(395163)
				texts(167) = StringTable5.GetResourceId(395254)
				texts(162) = StringTable5.GetResourceId(395355)
				texts(528) = StringTable5.GetResourceId(395460)
				texts(535) = StringTable5.GetResourceId(395606)
				texts(312) = StringTable5.GetResourceId(395695)
				texts(313) = StringTable5.GetResourceId(395841)
				texts(529) = StringTable5.GetResourceId(395991)
				' Slots 323, 530, 324 and 531 get a separate value for each code, with Case Else
				' again standing for 61.
				Select Case language
					Case 58
						texts(323) = StringTable5.GetResourceId(396145)
						texts(530) = StringTable5.GetResourceId(396299)
						texts(324) = StringTable5.GetResourceId(396457)
						texts(531) = StringTable5.GetResourceId(396615)
						
					Case 59
						texts(323) = StringTable5.GetResourceId(396775)
						texts(530) = StringTable5.GetResourceId(396929)
						texts(324) = StringTable5.GetResourceId(397087)
						texts(531) = StringTable5.GetResourceId(397245)
						
					Case 60
						texts(323) = StringTable5.GetResourceId(397405)
						texts(530) = StringTable5.GetResourceId(397569)
						texts(324) = StringTable5.GetResourceId(397727)
						texts(531) = StringTable5.GetResourceId(397883)
						
					Case Else
						texts(323) = StringTable5.GetResourceId(398043)
						texts(530) = StringTable5.GetResourceId(398203)
						texts(324) = StringTable5.GetResourceId(398361)
						texts(531) = StringTable5.GetResourceId(398525)
				End Select
				texts(536) = StringTable5.GetResourceId(398685)
				texts(164) = StringTable5.GetResourceId(398778)
				texts(169) = StringTable5.GetResourceId(398910)
				texts(165) = StringTable5.GetResourceId(399048)
				texts(537) = StringTable5.GetResourceId(399175)
				texts(306) = StringTable5.GetResourceId(399268)
				texts(310) = StringTable5.GetResourceId(399402)
				texts(305) = StringTable5.GetResourceId(399534)
				texts(326) = StringTable5.GetResourceId(399670)
				texts(325) = StringTable5.GetResourceId(399968)
				texts(332) = StringTable5.GetResourceId(400098)
				texts(333) = StringTable5.GetResourceId(400266)
				texts(336) = StringTable5.GetResourceId(400339)
				texts(328) = StringTable5.GetResourceId(400487)
				texts(339) = StringTable5.GetResourceId(400623)
				texts(340) = StringTable5.GetResourceId(400789)
				' Slot 349 joins the resource text with whatever ResourceLoader4.ComposeLongText
				' returns. If that call throws, the fill stops here, and the later slots of the
				' already-resized array stay unset.
				texts(349) = StringTable5.GetResourceId(400862) & ResourceLoader4.ComposeLongText()
				texts(330) = StringTable5.GetResourceId(400963)
				texts(331) = StringTable5.GetResourceId(401215)
				' FillMessageStrings writes slots 327, 337, 338, 341, 344, 347, 348 and 350–430,
				' and this method assigns none of those itself. Moving the call earlier or later
				' therefore does not change the result, as long as the array already spans index
				' 430.
				FillMessageStrings(texts)
				texts(343) = StringTable5.GetResourceId(401509)
				texts(345) = StringTable5.GetResourceId(401618)
				texts(346) = StringTable5.GetResourceId(401727)
				' Uses the same joining pattern as slot 349, with ComposeShortText in place of
				' ComposeLongText.
				texts(432) = StringTable5.GetResourceId(401838) & ResourceLoader4.ComposeShortText()
				texts(433) = StringTable5.GetResourceId(401937)
				texts(435) = StringTable5.GetResourceId(402185)
				' FillLabelStrings covers slot 334 and 436–520. Slot 434, between that range and
				' this method's 431–435, is assigned by no branch and stays Nothing.
				FillLabelStrings(texts)
				texts(431) = StringTable5.GetResourceId(402459)
				texts(45) = StringTable5.GetResourceId(402568)
				texts(153) = StringTable5.GetResourceId(402728)
				texts(335) = StringTable5.GetResourceId(402872)
				texts(295) = StringTable5.GetResourceId(402995)
				texts(304) = StringTable5.GetResourceId(403096)
				texts(521) = StringTable5.GetResourceId(403189)
				texts(11) = StringTable5.GetResourceId(403323)
				texts(538) = StringTable5.GetResourceId(403416)
				texts(307) = StringTable5.GetResourceId(403507)
				texts(178) = StringTable5.GetResourceId(403598)
				texts(181) = StringTable5.GetResourceId(403703)
				texts(47) = StringTable5.GetResourceId(403790)
				texts(112) = StringTable5.GetResourceId(403879)
				texts(524) = StringTable5.GetResourceId(403984)
				texts(12) = StringTable5.GetResourceId(404109)
				texts(522) = StringTable5.GetResourceId(404186)
				texts(20) = StringTable5.GetResourceId(404281)
				texts(21) = StringTable5.GetResourceId(404411)
				texts(22) = StringTable5.GetResourceId(404522)
				texts(523) = StringTable5.GetResourceId(404607)
				texts(525) = StringTable5.GetResourceId(404698)
				texts(526) = StringTable5.GetResourceId(404783)
				texts(527) = StringTable5.GetResourceId(404884)
				texts(13) = StringTable5.GetResourceId(404987)
				texts(296) = StringTable5.GetResourceId(405070)
				texts(297) = StringTable5.GetResourceId(405163)
				texts(298) = StringTable5.GetResourceId(405260)
				texts(300) = StringTable5.GetResourceId(405339)
				texts(301) = StringTable5.GetResourceId(405436)
				texts(15) = StringTable5.GetResourceId(405525)
				texts(27) = StringTable5.GetResourceId(405626)
				texts(23) = StringTable5.GetResourceId(405723)
				texts(24) = StringTable5.GetResourceId(405846)
				texts(26) = StringTable5.GetResourceId(405953)
				texts(16) = StringTable5.GetResourceId(406070)
				texts(17) = StringTable5.GetResourceId(406139)
				texts(25) = StringTable5.GetResourceId(406216)
				texts(150) = StringTable5.GetResourceId(406305)
				texts(156) = StringTable5.GetResourceId(406404)
				texts(154) = StringTable5.GetResourceId(406513)
				texts(155) = StringTable5.GetResourceId(406608)
				texts(157) = StringTable5.GetResourceId(406699)
				texts(158) = StringTable5.GetResourceId(406796)
				' This final per-code group names all four codes and has no Case Else. That is
				' complete only because the outer Select limits language to 58–61. If a code were
				' added to the outer list without a case here, slots 159 and 160 would stay
				' Nothing for it.
				Select Case language
					Case 58
						texts(159) = StringTable5.GetResourceId(406940)
						texts(160) = StringTable5.GetResourceId(407027)
						
					Case 59
						texts(159) = StringTable5.GetResourceId(407126)
						texts(160) = StringTable5.GetResourceId(407213)
						
					Case 60
						texts(159) = StringTable5.GetResourceId(407312)
						texts(160) = StringTable5.GetResourceId(407399)
						
					Case 61
						texts(159) = StringTable5.GetResourceId(407498)
						texts(160) = StringTable5.GetResourceId(407585)
				End Select
				texts(290) = StringTable5.GetResourceId(407684)
				texts(18) = StringTable5.GetResourceId(407801)
				texts(19) = StringTable5.GetResourceId(407888)
				texts(49) = StringTable5.GetResourceId(408044)
				texts(50) = StringTable5.GetResourceId(408111)
				texts(51) = StringTable5.GetResourceId(408188)
				texts(52) = StringTable5.GetResourceId(408275)
				texts(53) = StringTable5.GetResourceId(408392)
				texts(54) = StringTable5.GetResourceId(408461)
				texts(55) = StringTable5.GetResourceId(408540)
				texts(56) = StringTable5.GetResourceId(408629)
		End Select
	End Sub
	
	
	''' <summary>
	''' Writes 88 fixed slots with no ReDim of its own, and the array is never replaced, only its
	''' elements. It is Public, so any other caller must pass an array whose upper bound is at least
	''' 430. An index past the bound raises IndexOutOfRangeException at that assignment, and the
	''' slots written before it keep their new values.
	''' </summary>
	Public Sub FillMessageStrings(ByRef texts() As String)
		texts(371) = StringTable5.GetResourceId(408746)
		texts(372) = StringTable5.GetResourceId(408815)
		texts(373) = StringTable5.GetResourceId(408884)
		texts(374) = StringTable5.GetResourceId(408953)
		texts(375) = StringTable5.GetResourceId(409022)
		texts(376) = StringTable5.GetResourceId(409091)
		texts(377) = StringTable5.GetResourceId(409160)
		texts(378) = StringTable5.GetResourceId(409229)
		texts(379) = StringTable5.GetResourceId(409298)
		texts(380) = StringTable5.GetResourceId(409367)
		texts(381) = StringTable5.GetResourceId(409436)
		texts(382) = StringTable5.GetResourceId(409505)
		texts(383) = StringTable5.GetResourceId(409574)
		texts(384) = StringTable5.GetResourceId(409643)
		texts(385) = StringTable5.GetResourceId(409712)
		texts(386) = StringTable5.GetResourceId(409781)
		texts(387) = StringTable5.GetResourceId(409850)
		texts(388) = StringTable5.GetResourceId(409919)
		texts(389) = StringTable5.GetResourceId(409988)
		texts(390) = StringTable5.GetResourceId(410057)
		texts(391) = StringTable5.GetResourceId(410126)
		texts(392) = StringTable5.GetResourceId(410195)
		texts(393) = StringTable5.GetResourceId(410264)
		texts(394) = StringTable5.GetResourceId(410333)
		texts(395) = StringTable5.GetResourceId(410402)
		texts(396) = StringTable5.GetResourceId(410471)
		texts(397) = StringTable5.GetResourceId(410540)
		texts(398) = StringTable5.GetResourceId(410609)
		texts(399) = StringTable5.GetResourceId(410678)
		texts(400) = StringTable5.GetResourceId(410747)
		texts(401) = StringTable5.GetResourceId(410816)
		texts(402) = StringTable5.GetResourceId(410885)
		texts(403) = StringTable5.GetResourceId(410954)
		texts(404) = StringTable5.GetResourceId(411023)
		texts(405) = StringTable5.GetResourceId(411092)
		texts(406) = StringTable5.GetResourceId(411161)
		texts(407) = StringTable5.GetResourceId(411230)
		texts(408) = StringTable5.GetResourceId(411299)
		texts(409) = StringTable5.GetResourceId(411368)
		texts(410) = StringTable5.GetResourceId(411437)
		texts(411) = StringTable5.GetResourceId(411506)
		texts(412) = StringTable5.GetResourceId(411575)
		texts(413) = StringTable5.GetResourceId(411644)
		texts(414) = StringTable5.GetResourceId(411713)
		texts(415) = StringTable5.GetResourceId(411782)
		texts(416) = StringTable5.GetResourceId(411851)
		texts(417) = StringTable5.GetResourceId(411920)
		texts(418) = StringTable5.GetResourceId(411989)
		texts(419) = StringTable5.GetResourceId(412058)
		texts(420) = StringTable5.GetResourceId(412127)
		texts(421) = StringTable5.GetResourceId(412196)
		texts(422) = StringTable5.GetResourceId(412265)
		texts(423) = StringTable5.GetResourceId(412334)
		texts(424) = StringTable5.GetResourceId(412403)
		texts(425) = StringTable5.GetResourceId(412472)
		texts(426) = StringTable5.GetResourceId(412541)
		texts(427) = StringTable5.GetResourceId(412610)
		texts(428) = StringTable5.GetResourceId(412679)
		texts(429) = StringTable5.GetResourceId(412748)
		texts(430) = StringTable5.GetResourceId(412817)
		' These seven scattered slots, together with slot 334 from FillLabelStrings, fill the
		' numbers between 325 and 348 that FillStringTable skips. Slots 329 and 342 are the
		' exceptions, and nothing assigns them.
		texts(344) = StringTable5.GetResourceId(412886)
		texts(327) = StringTable5.GetResourceId(412953)
		texts(347) = StringTable5.GetResourceId(413034)
		texts(337) = StringTable5.GetResourceId(413117)
		texts(348) = StringTable5.GetResourceId(413196)
		texts(341) = StringTable5.GetResourceId(413279)
		texts(338) = StringTable5.GetResourceId(413358)
		' The run 350–370 meets the 371–430 run above, so once this returns every slot from 349,
		' set by FillStringTable, through 430 holds a value.
		texts(350) = StringTable5.GetResourceId(413439)
		texts(351) = StringTable5.GetResourceId(413502)
		texts(352) = StringTable5.GetResourceId(413561)
		texts(353) = StringTable5.GetResourceId(413620)
		texts(354) = StringTable5.GetResourceId(413679)
		texts(355) = StringTable5.GetResourceId(413738)
		texts(356) = StringTable5.GetResourceId(413797)
		texts(357) = StringTable5.GetResourceId(413856)
		texts(358) = StringTable5.GetResourceId(413915)
		texts(359) = StringTable5.GetResourceId(413974)
		texts(360) = StringTable5.GetResourceId(414033)
		texts(361) = StringTable5.GetResourceId(414094)
		texts(362) = StringTable5.GetResourceId(414155)
		texts(363) = StringTable5.GetResourceId(414216)
		texts(364) = StringTable5.GetResourceId(414279)
		texts(365) = StringTable5.GetResourceId(414342)
		texts(366) = StringTable5.GetResourceId(414405)
		texts(367) = StringTable5.GetResourceId(414468)
		texts(368) = StringTable5.GetResourceId(414531)
		texts(369) = StringTable5.GetResourceId(414594)
		texts(370) = StringTable5.GetResourceId(414657)
	End Sub
	
	
	''' <summary>
	''' Writes 86 fixed slots: 461–520, then 436–460, with slot 334 in between. The highest index is
	''' 520, so a caller other than FillStringTable must pass an array at least that large.
	''' Otherwise the first out-of-range assignment throws, leaving the earlier slots written.
	''' </summary>
	Public Sub FillLabelStrings(ByRef texts() As String)
		' The 461–520 block is written before 436–460, but each slot is written only once, so the
		' order does not affect the result.
		texts(461) = StringTable5.GetResourceId(414720)
		texts(462) = StringTable5.GetResourceId(414789)
		texts(463) = StringTable5.GetResourceId(414858)
		texts(464) = StringTable5.GetResourceId(414927)
		texts(465) = StringTable5.GetResourceId(414996)
		texts(466) = StringTable5.GetResourceId(415065)
		texts(467) = StringTable5.GetResourceId(415134)
		texts(468) = StringTable5.GetResourceId(415203)
		texts(469) = StringTable5.GetResourceId(415272)
		texts(470) = StringTable5.GetResourceId(415341)
		texts(471) = StringTable5.GetResourceId(415410)
		texts(472) = StringTable5.GetResourceId(415479)
		texts(473) = StringTable5.GetResourceId(415548)
		texts(474) = StringTable5.GetResourceId(415617)
		texts(475) = StringTable5.GetResourceId(415686)
		texts(476) = StringTable5.GetResourceId(415755)
		texts(477) = StringTable5.GetResourceId(415824)
		texts(478) = StringTable5.GetResourceId(415893)
		texts(479) = StringTable5.GetResourceId(415962)
		texts(480) = StringTable5.GetResourceId(416031)
		texts(481) = StringTable5.GetResourceId(416100)
		texts(482) = StringTable5.GetResourceId(416169)
		texts(483) = StringTable5.GetResourceId(416238)
		texts(484) = StringTable5.GetResourceId(416307)
		texts(485) = StringTable5.GetResourceId(416376)
		texts(486) = StringTable5.GetResourceId(416445)
		texts(487) = StringTable5.GetResourceId(416514)
		texts(488) = StringTable5.GetResourceId(416583)
		texts(489) = StringTable5.GetResourceId(416652)
		texts(490) = StringTable5.GetResourceId(416721)
		texts(491) = StringTable5.GetResourceId(416790)
		texts(492) = StringTable5.GetResourceId(416859)
		texts(493) = StringTable5.GetResourceId(416928)
		texts(494) = StringTable5.GetResourceId(416997)
		texts(495) = StringTable5.GetResourceId(417066)
		texts(496) = StringTable5.GetResourceId(417135)
		texts(497) = StringTable5.GetResourceId(417204)
		texts(498) = StringTable5.GetResourceId(417273)
		texts(499) = StringTable5.GetResourceId(417342)
		texts(500) = StringTable5.GetResourceId(417411)
		texts(501) = StringTable5.GetResourceId(417480)
		texts(502) = StringTable5.GetResourceId(417549)
		texts(503) = StringTable5.GetResourceId(417618)
		texts(504) = StringTable5.GetResourceId(417687)
		texts(505) = StringTable5.GetResourceId(417756)
		texts(506) = StringTable5.GetResourceId(417825)
		texts(507) = StringTable5.GetResourceId(417894)
		texts(508) = StringTable5.GetResourceId(417963)
		texts(509) = StringTable5.GetResourceId(418032)
		texts(510) = StringTable5.GetResourceId(418101)
		texts(511) = StringTable5.GetResourceId(418170)
		texts(512) = StringTable5.GetResourceId(418239)
		texts(513) = StringTable5.GetResourceId(418308)
		texts(514) = StringTable5.GetResourceId(418377)
		texts(515) = StringTable5.GetResourceId(418446)
		texts(516) = StringTable5.GetResourceId(418515)
		texts(517) = StringTable5.GetResourceId(418584)
		texts(518) = StringTable5.GetResourceId(418653)
		texts(519) = StringTable5.GetResourceId(418722)
		texts(520) = StringTable5.GetResourceId(418791)
		texts(436) = StringTable5.GetResourceId(418860)
		texts(437) = StringTable5.GetResourceId(418927)
		texts(438) = StringTable5.GetResourceId(419008)
		texts(439) = StringTable5.GetResourceId(419091)
		texts(440) = StringTable5.GetResourceId(419194)
		' Slot 334 sits far below this helper's other indices. It fills a gap among
		' FillStringTable's 325–340 entries rather than extending the label block.
		texts(334) = StringTable5.GetResourceId(419289)
		' Slots 441–460 complete the label range, so after this call 436 through 520 are all set.
		' Together with FillStringTable's own entries, 436 through 538 end up filled, except slot
		' 532 for codes 58 and 59.
		texts(441) = StringTable5.GetResourceId(419352)
		texts(442) = StringTable5.GetResourceId(419411)
		texts(443) = StringTable5.GetResourceId(419470)
		texts(444) = StringTable5.GetResourceId(419529)
		texts(445) = StringTable5.GetResourceId(419588)
		texts(446) = StringTable5.GetResourceId(419647)
		texts(447) = StringTable5.GetResourceId(419706)
		texts(448) = StringTable5.GetResourceId(419765)
		texts(449) = StringTable5.GetResourceId(419824)
		texts(450) = StringTable5.GetResourceId(419883)
		texts(451) = StringTable5.GetResourceId(419944)
		texts(452) = StringTable5.GetResourceId(420005)
		texts(453) = StringTable5.GetResourceId(420066)
		texts(454) = StringTable5.GetResourceId(420127)
		texts(455) = StringTable5.GetResourceId(420188)
		texts(456) = StringTable5.GetResourceId(420251)
		texts(457) = StringTable5.GetResourceId(420314)
		texts(458) = StringTable5.GetResourceId(420377)
		texts(459) = StringTable5.GetResourceId(420440)
		texts(460) = StringTable5.GetResourceId(420503)
	End Sub
End Module
End Namespace
