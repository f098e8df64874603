' Fills a caller's string array with a sparse set of strings from StringTable5.GetResourceId, and
' sets a name and an upper bound, all through ByRef parameters. The numeric code chooses one of
' two fixed layouts. Any other code leaves every output untouched, so callers should not assume
' they get a fresh array.
Option Strict Off
Option Explicit On
Namespace Charting
Module ResourceTable
	
	''' <summary>
	''' Only name, upperBound and items are written; code is read but never changed. For codes 142
	''' and 143 the caller gets 304 slots (indices 0 through 303), most of them Nothing, so
	''' consumers must allow null entries and gaps.
	''' </summary>
	Public Sub PopulateTable(ByRef code As Integer, ByRef name As String, ByRef upperBound As Integer, ByRef items() As String)
		
		' Both recognised codes use the same name lookup (457693) and the same bound. They differ
		' only in which indices are filled and with which ids.
		Select Case code
			
			Case 142
				name = StringTable5.GetResourceId(457693)
                ' 303 is the highest index, not the element count: ReDim items(303) allocates 304
                ' elements.
                upperBound = 303

                ' ReDim without Preserve discards the array the caller passed in, so its earlier
                ' contents are lost.
                ReDim items(upperBound)
				
				' Index 0 is filled only for code 142; under code 143 items(0) stays Nothing.
				items(0) = StringTable5.GetResourceId(20285)
				items(1) = StringTable5.GetResourceId(885059)
                ' Each index is written at most once per case, so the statements need no sorting
                ' and their order does not matter.
                items(9) = StringTable5.GetResourceId(885193)
                items(8) = StringTable5.GetResourceId(815956)
                items(4) = StringTable5.GetResourceId(885345)
                items(6) = StringTable5.GetResourceId(885497)
                items(2) = StringTable5.GetResourceId(885580)
                items(3) = StringTable5.GetResourceId(885697)
                items(7) = StringTable5.GetResourceId(885820)
                items(5) = StringTable5.GetResourceId(885937)
                ' Indices 299 and 303 are never assigned in either case, so the last slot of the
                ' array is always Nothing.
                items(291) = StringTable5.GetResourceId(421752)
                items(292) = StringTable5.GetResourceId(564399)
                items(293) = StringTable5.GetResourceId(564488)
                items(294) = StringTable5.GetResourceId(564579)
				items(302) = StringTable5.GetResourceId(724471)
                items(45) = StringTable5.GetResourceId(442331)
                items(295) = StringTable5.GetResourceId(459480)
                items(11) = StringTable5.GetResourceId(684004)
                items(162) = StringTable5.GetResourceId(684097)
                items(47) = StringTable5.GetResourceId(499682)
				items(28) = StringTable5.GetResourceId(832548)
                items(46) = StringTable5.GetResourceId(499888)
                items(12) = StringTable5.GetResourceId(499957)
                items(20) = StringTable5.GetResourceId(669342)
                items(21) = StringTable5.GetResourceId(555127)
                items(22) = StringTable5.GetResourceId(886012)
                items(13) = StringTable5.GetResourceId(476697)
                items(296) = StringTable5.GetResourceId(444190)
                items(297) = StringTable5.GetResourceId(452971)
                items(298) = StringTable5.GetResourceId(565316)
                items(300) = StringTable5.GetResourceId(565395)
                items(301) = StringTable5.GetResourceId(565492)
                items(15) = StringTable5.GetResourceId(444752)
                items(27) = StringTable5.GetResourceId(444853)
                items(23) = StringTable5.GetResourceId(886142)
                items(24) = StringTable5.GetResourceId(886263)
                items(26) = StringTable5.GetResourceId(445180)
                items(16) = StringTable5.GetResourceId(445297)
                items(17) = StringTable5.GetResourceId(445366)
                items(25) = StringTable5.GetResourceId(445445)
                ' Entries 150 through 158 use different ids from the same indices under code 143.
                items(150) = StringTable5.GetResourceId(886368)
				items(155) = StringTable5.GetResourceId(477202)
				items(153) = StringTable5.GetResourceId(477309)
				items(154) = StringTable5.GetResourceId(477404)
				items(156) = StringTable5.GetResourceId(556445)
                items(151) = StringTable5.GetResourceId(886477)
                items(152) = StringTable5.GetResourceId(886584)
                items(157) = StringTable5.GetResourceId(886691)
                items(158) = StringTable5.GetResourceId(886796)
                items(290) = StringTable5.GetResourceId(485027)
                items(18) = StringTable5.GetResourceId(485144)
                items(19) = StringTable5.GetResourceId(620687)
				
			' Same name, bound and reallocation as code 142. Callers cannot tell the two cases
			' apart by name or upperBound, only by the items.
			Case 143
				name = StringTable5.GetResourceId(457693)
                upperBound = 303

                ReDim items(upperBound)
				
				items(1) = StringTable5.GetResourceId(886901)
				items(5) = StringTable5.GetResourceId(825991)
				items(4) = StringTable5.GetResourceId(826143)
				items(8) = StringTable5.GetResourceId(887039)
				items(9) = StringTable5.GetResourceId(887191)
				' items(10) and items(159) are set only for this code; code 142 leaves both as
				' Nothing.
				items(10) = StringTable5.GetResourceId(826561)
				items(6) = StringTable5.GetResourceId(887331)
				items(2) = StringTable5.GetResourceId(887414)
				items(3) = StringTable5.GetResourceId(887535)
				items(7) = StringTable5.GetResourceId(887656)
				items(291) = StringTable5.GetResourceId(421752)
				items(292) = StringTable5.GetResourceId(564399)
				items(293) = StringTable5.GetResourceId(564488)
				' Some shared indices, such as 294, 302, 20, 23 and 24, map to different ids than
				' under code 142, while others such as 291, 45 and 290 reuse the same ids.
				items(294) = StringTable5.GetResourceId(658103)
				items(302) = StringTable5.GetResourceId(568020)
				items(45) = StringTable5.GetResourceId(442331)
				items(295) = StringTable5.GetResourceId(459480)
				items(11) = StringTable5.GetResourceId(684004)
				items(162) = StringTable5.GetResourceId(684097)
				items(47) = StringTable5.GetResourceId(499682)
				items(28) = StringTable5.GetResourceId(832548)
				items(46) = StringTable5.GetResourceId(499888)
				items(12) = StringTable5.GetResourceId(499957)
				items(20) = StringTable5.GetResourceId(887773)
				items(21) = StringTable5.GetResourceId(555127)
				items(22) = StringTable5.GetResourceId(886012)
				items(13) = StringTable5.GetResourceId(476697)
				items(296) = StringTable5.GetResourceId(444190)
				items(297) = StringTable5.GetResourceId(452971)
				items(298) = StringTable5.GetResourceId(565316)
				items(300) = StringTable5.GetResourceId(565395)
				items(301) = StringTable5.GetResourceId(565492)
				items(15) = StringTable5.GetResourceId(444752)
				items(27) = StringTable5.GetResourceId(444853)
				items(23) = StringTable5.GetResourceId(887903)
				items(24) = StringTable5.GetResourceId(888024)
				items(26) = StringTable5.GetResourceId(445180)
				items(16) = StringTable5.GetResourceId(445297)
				items(17) = StringTable5.GetResourceId(445366)
				items(25) = StringTable5.GetResourceId(445445)
				items(150) = StringTable5.GetResourceId(888129)
				items(155) = StringTable5.GetResourceId(827510)
				items(156) = StringTable5.GetResourceId(827615)
				items(153) = StringTable5.GetResourceId(607020)
				items(154) = StringTable5.GetResourceId(607115)
				items(157) = StringTable5.GetResourceId(888236)
				items(151) = StringTable5.GetResourceId(888331)
				items(152) = StringTable5.GetResourceId(888430)
				items(158) = StringTable5.GetResourceId(888529)
				items(159) = StringTable5.GetResourceId(888626)
				items(290) = StringTable5.GetResourceId(485027)
				items(18) = StringTable5.GetResourceId(485144)
				items(19) = StringTable5.GetResourceId(620687)
				
			' Any other code returns at once, so name, upperBound and items keep the caller's
			' values, including a Nothing array if none was allocated.
			Case Else
				Exit Sub
				
		End Select
		
	End Sub
	
	
End Module
End Namespace
