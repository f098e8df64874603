' Fills a caller-supplied string array with the parts of a message chosen by a numeric ID, taking
' each filled slot from StringTable5.GetResourceId. One Select Case maps each supported ID to a
' fixed layout. Three IDs get a 71-slot array with ten filled slots. Every other listed ID gets a
' 7-slot array with three filled slots. Callers read the parts by index, so the slot positions
' matter as much as the values.
Namespace Charting
Module MessageTemplates
	''' <summary>
	''' The result comes back only through parts, which is resized and refilled in place. The method
	''' does not change messageId. An ID with no matching Case leaves parts exactly as the caller
	''' passed it, so a caller should not assume a fresh array after the call.
	''' </summary>
	Public Sub GetMessageParts(ByRef messageId As Integer, ByRef parts() As String)
		' Each branch starts with ReDim without Preserve, which throws away the caller's old
		' contents. Any slot a branch does not assign stays Nothing, and index 0 is not assigned
		' by any branch. For example, ID 174 yields parts(0 To 70) with only indices 1 to 7, 9, 32
		' and 42 set.
		Select Case messageId
			' IDs 174, 172 and 173 share one layout and differ only in the value placed in slot 1.
			' Every other slot gets the same resource call in all three branches.
			Case 174
				' The upper bound 70 lets slots 32 and 42 exist, since this layout fills indices
				' well past the 7 slots of the shorter layout below.
				ReDim parts(70)
				parts(1) = StringTable5.GetResourceId(982250)
				' Slot 2 is set to an empty string rather than left as Nothing, so code reading it
				' gets a String. Slot 8 is not assigned and stays Nothing.
				parts(2) = ""
				parts(3) = StringTable5.GetResourceId(982311)
				parts(4) = StringTable5.GetResourceId(982390)
				parts(5) = StringTable5.GetResourceId(982421)
				parts(6) = StringTable5.GetResourceId(982514)
				parts(7) = StringTable5.GetResourceId(982569)
				parts(9) = StringTable5.GetResourceId(982596)
				parts(32) = StringTable5.GetResourceId(982726)
				parts(42) = StringTable5.GetResourceId(982751)
			' Same layout as the 174 branch, with only the slot 1 lookup changed.
			Case 172
				ReDim parts(70)
				parts(1) = StringTable5.GetResourceId(982796)
				parts(2) = ""
				parts(3) = StringTable5.GetResourceId(982311)
				parts(4) = StringTable5.GetResourceId(982390)
				parts(5) = StringTable5.GetResourceId(982421)
				parts(6) = StringTable5.GetResourceId(982514)
				parts(7) = StringTable5.GetResourceId(982569)
				parts(9) = StringTable5.GetResourceId(982596)
				parts(32) = StringTable5.GetResourceId(982726)
				parts(42) = StringTable5.GetResourceId(982751)
			' Same layout as 174 and 172 except for slot 1, so a change to any shared slot must be
			' made in all three branches to keep them matching.
			Case 173
				ReDim parts(70)
				parts(1) = StringTable5.GetResourceId(982869)
				parts(2) = ""
				parts(3) = StringTable5.GetResourceId(982311)
				parts(4) = StringTable5.GetResourceId(982390)
				parts(5) = StringTable5.GetResourceId(982421)
				parts(6) = StringTable5.GetResourceId(982514)
				parts(7) = StringTable5.GetResourceId(982569)
				parts(9) = StringTable5.GetResourceId(982596)
				parts(32) = StringTable5.GetResourceId(982726)
				parts(42) = StringTable5.GetResourceId(982751)
			Case 259
				' The short layout has bounds 0 to 6, so readers must not index past 6 for these
				' IDs. Only slots 1, 4 and 6 are filled, and slots 0, 2, 3 and 5 stay Nothing.
				ReDim parts(6)
				parts(1) = StringTable5.GetResourceId(977929)
				' Slots 4 and 6 use the same two lookups in every short-layout branch. Only slot 1
				' varies with the ID.
				parts(4) = StringTable5.GetResourceId(971764)
				parts(6) = StringTable5.GetResourceId(971791)
			Case 258
				ReDim parts(6)
				parts(1) = StringTable5.GetResourceId(978109)
				parts(4) = StringTable5.GetResourceId(971764)
				parts(6) = StringTable5.GetResourceId(971791)
			Case 257
				ReDim parts(6)
				parts(1) = StringTable5.GetResourceId(978299)
				parts(4) = StringTable5.GetResourceId(971764)
				parts(6) = StringTable5.GetResourceId(971791)
			Case 256
				ReDim parts(6)
				parts(1) = StringTable5.GetResourceId(978471)
				parts(4) = StringTable5.GetResourceId(971764)
				parts(6) = StringTable5.GetResourceId(971791)
			Case 248
				ReDim parts(6)
				parts(1) = StringTable5.GetResourceId(978653)
				parts(4) = StringTable5.GetResourceId(971764)
				parts(6) = StringTable5.GetResourceId(971791)
			Case 247
				ReDim parts(6)
				parts(1) = StringTable5.GetResourceId(978813)
				parts(4) = StringTable5.GetResourceId(971764)
				parts(6) = StringTable5.GetResourceId(971791)
			Case 246
				ReDim parts(6)
				parts(1) = StringTable5.GetResourceId(978967)
				parts(4) = StringTable5.GetResourceId(971764)
				parts(6) = StringTable5.GetResourceId(971791)
			Case 249
				ReDim parts(6)
				parts(1) = StringTable5.GetResourceId(979131)
				parts(4) = StringTable5.GetResourceId(971764)
				parts(6) = StringTable5.GetResourceId(971791)
			Case 245
				ReDim parts(6)
				parts(1) = StringTable5.GetResourceId(979277)
				parts(4) = StringTable5.GetResourceId(971764)
				parts(6) = StringTable5.GetResourceId(971791)
			Case 244
				ReDim parts(6)
				parts(1) = StringTable5.GetResourceId(979433)
				parts(4) = StringTable5.GetResourceId(971764)
				parts(6) = StringTable5.GetResourceId(971791)
			Case 243
				ReDim parts(6)
				parts(1) = StringTable5.GetResourceId(979565)
				parts(4) = StringTable5.GetResourceId(971764)
				parts(6) = StringTable5.GetResourceId(971791)
			Case 242
				ReDim parts(6)
				parts(1) = StringTable5.GetResourceId(979729)
				parts(4) = StringTable5.GetResourceId(971764)
				parts(6) = StringTable5.GetResourceId(971791)
			Case 241
				ReDim parts(6)
				parts(1) = StringTable5.GetResourceId(979852)
				parts(4) = StringTable5.GetResourceId(971764)
				parts(6) = StringTable5.GetResourceId(971791)
			Case 207
				ReDim parts(6)
				parts(1) = StringTable5.GetResourceId(979943)
				parts(4) = StringTable5.GetResourceId(971764)
				parts(6) = StringTable5.GetResourceId(971791)
			Case 252
				ReDim parts(6)
				parts(1) = StringTable5.GetResourceId(980056)
				parts(4) = StringTable5.GetResourceId(971764)
				parts(6) = StringTable5.GetResourceId(971791)
			Case 206
				ReDim parts(6)
				parts(1) = StringTable5.GetResourceId(980157)
				parts(4) = StringTable5.GetResourceId(971764)
				parts(6) = StringTable5.GetResourceId(971791)
			Case 250
				ReDim parts(6)
				parts(1) = StringTable5.GetResourceId(980268)
				parts(4) = StringTable5.GetResourceId(971764)
				parts(6) = StringTable5.GetResourceId(971791)
			Case 205
				ReDim parts(6)
				parts(1) = StringTable5.GetResourceId(980404)
				parts(4) = StringTable5.GetResourceId(971764)
				parts(6) = StringTable5.GetResourceId(971791)
			Case 204
				ReDim parts(6)
				parts(1) = StringTable5.GetResourceId(980550)
				parts(4) = StringTable5.GetResourceId(971764)
				parts(6) = StringTable5.GetResourceId(971791)
			Case 203
				ReDim parts(6)
				parts(1) = StringTable5.GetResourceId(980655)
				parts(4) = StringTable5.GetResourceId(971764)
				parts(6) = StringTable5.GetResourceId(971791)
			Case 202
				ReDim parts(6)
				parts(1) = StringTable5.GetResourceId(980768)
				parts(4) = StringTable5.GetResourceId(971764)
				parts(6) = StringTable5.GetResourceId(971791)
			Case 201
				ReDim parts(6)
				parts(1) = StringTable5.GetResourceId(980851)
				parts(4) = StringTable5.GetResourceId(971764)
				parts(6) = StringTable5.GetResourceId(971791)
			Case 200
				ReDim parts(6)
				parts(1) = StringTable5.GetResourceId(980970)
				parts(4) = StringTable5.GetResourceId(971764)
				parts(6) = StringTable5.GetResourceId(971791)
			Case 198
				ReDim parts(6)
				parts(1) = StringTable5.GetResourceId(981059)
				parts(4) = StringTable5.GetResourceId(971764)
				parts(6) = StringTable5.GetResourceId(971791)
			' A comma list sends several IDs to one branch. Here 196, 231 and 232 all produce an
			' identical parts array.
			Case 196, 231, 232
				ReDim parts(6)
				parts(1) = StringTable5.GetResourceId(981152)
				parts(4) = StringTable5.GetResourceId(971764)
				parts(6) = StringTable5.GetResourceId(971791)
			Case 197, 233, 234
				ReDim parts(6)
				parts(1) = StringTable5.GetResourceId(981322)
				parts(4) = StringTable5.GetResourceId(971764)
				parts(6) = StringTable5.GetResourceId(971791)
			Case 195, 229, 230
				ReDim parts(6)
				parts(1) = StringTable5.GetResourceId(981484)
				parts(4) = StringTable5.GetResourceId(971764)
				parts(6) = StringTable5.GetResourceId(971791)
			' Four IDs share this result, and 226 to 228 follow the same grouping pattern as the
			' neighbouring branches.
			Case 194, 226, 227, 228
				ReDim parts(6)
				parts(1) = StringTable5.GetResourceId(981618)
				parts(4) = StringTable5.GetResourceId(971764)
				parts(6) = StringTable5.GetResourceId(971791)
			Case 193, 223, 224, 225
				ReDim parts(6)
				parts(1) = StringTable5.GetResourceId(981752)
				parts(4) = StringTable5.GetResourceId(971764)
				parts(6) = StringTable5.GetResourceId(971791)
			Case 192, 217, 218, 219
				ReDim parts(6)
				parts(1) = StringTable5.GetResourceId(981894)
				parts(4) = StringTable5.GetResourceId(971764)
				parts(6) = StringTable5.GetResourceId(971791)
			Case 253
				ReDim parts(6)
				parts(1) = StringTable5.GetResourceId(982003)
				parts(4) = StringTable5.GetResourceId(971764)
				parts(6) = StringTable5.GetResourceId(971791)
			' Last branch, covering 191 and 220 to 222 with the same short layout. Any ID not
			' listed in one of these Case clauses falls out of the Select with parts untouched.
			Case 191, 220, 221, 222
				ReDim parts(6)
				parts(1) = StringTable5.GetResourceId(982133)
				parts(4) = StringTable5.GetResourceId(971764)
				parts(6) = StringTable5.GetResourceId(971791)
		End Select
	End Sub
End Module
End Namespace
