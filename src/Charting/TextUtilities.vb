' Splits delimited text into 1-based string arrays and turns the pieces into numbers, value
' series, range headers and small integer fields. Most splitters share one scan: walk the
' characters, cut an item at each delimiter, store items from index 1 (index 0 stays unused), then
' shrink the array and return the item count. The higher-level parsers first pass input through
' NormalizeAndSplit, which rewrites several resource strings into the one held in resource 80413
' and splits on it. They then convert each item through SpecialFunctions, clamping or expanding it
' as needed. Results come back through ByRef arguments. ShowErrorMessage turns error numbers
' raised here, such as 32007, into messages.
Namespace Charting
Friend Module TextUtilities

#Region "SplitByAnyChar"
' saOut is filled from item 1.  The return value is the number of items.
Public Function SplitByAnyChar(sInp As String, _
	sDelim As String, ByRef saOut() As String) As Integer
	
	Dim intI As Integer, intJ As Integer
	Dim intX As Integer, intWorkLng As Integer
	
	' n characters can give at most n + 1 items, so this size never overflows during the scan; the
	' final ReDim Preserve cuts it down.
	intX = Len(sInp) + 8
	ReDim saOut(intX)
	
	intI = 1
	intJ = 1
	For intX = 1 To Len(sInp)
		' Each character of sDelim counts as a delimiter on its own, and InStr's nonzero position
		' is taken as True. Example: "a,,b" with "," stores "a", "" and "b" and returns 3.
		If InStr(sDelim, Mid(sInp, intX, 1)) Then
			intWorkLng = intX - intI
			If intWorkLng <= 0 Then
				saOut(intJ) = ""
			Else
				saOut(intJ) = Mid(sInp, intI, intWorkLng)
			End If
			intJ = intJ + 1
			intI = intX + 1
		End If
	Next intX
	
	' Takes the text after the last delimiter. An input that ends in a delimiter therefore adds
	' one empty item, and empty input gives a single empty item with a count of 1.
	saOut(intJ) = Mid(sInp, intI)
	
	ReDim Preserve saOut(intJ)
	SplitByAnyChar = intJ
End Function
#End Region

#Region "SplitWithLimits"
Public Function SplitWithLimits(sInp As String, _
	sDelim As String, ByRef saOut() As String, _
	ByRef intStartItem As Integer, ByRef intEndItem As Integer) As Integer
	
	Dim intI As Integer, intJ As Integer
	Dim intX As Integer, intWorkLng As Integer, _
		intBlankArrayElements As Integer
	
	intX = Len(sInp) + 8
	ReDim saOut(intX)
	
	intI = 1
	intJ = 1
	For intX = 1 To Len(sInp)
		If InStr(sDelim, Mid(sInp, intX, 1)) Then
			intWorkLng = intX - intI
			If intWorkLng <= 0 Then
				saOut(intJ) = ""
			Else
				saOut(intJ) = Mid(sInp, intI, intWorkLng)
			End If
			intJ = intJ + 1
			intI = intX + 1
		End If
	Next intX
	
	saOut(intJ) = Mid(sInp, intI)
	
	' Keeps the array at least intStartItem long, so the caller can index that far even when fewer
	' items were found. The return value is still the real item count intJ.
	If intJ > intStartItem Then
		intBlankArrayElements = intJ
		ReDim Preserve saOut(intJ)
	Else
		intBlankArrayElements = intStartItem
		ReDim Preserve saOut(intStartItem)
	End If
	
	' With intEndItem equal to 1, each non-empty item has the resource 318262 string replaced by
	' the resource 268574 string. Padded slots past the real items have length 0 and are skipped.
	If intEndItem = 1 Then
		For intI = 1 To intBlankArrayElements
			If Len(saOut(intI)) > 0 Then
				If InStr(saOut(intI), StringTable5.GetResourceId(318262)) > 0 Then
					saOut(intI) = FormattingHelpers.ReplaceAll(saOut(intI), _
						StringTable5.GetResourceId(318262), _
						StringTable5.GetResourceId(268574))
				End If
			End If
		Next intI
	End If
	
	SplitWithLimits = intJ
End Function
#End Region

#Region "NormalizeAndSplit"
Public Function NormalizeAndSplit(strInp As String, ByRef saOut() As String) As Integer
	' strInp is passed ByVal, so these rewrites touch only a local copy.
	strInp = Replace(strInp, SpreadDefaults.DefaultText, StringTable5.GetResourceId(80413))
	strInp = Replace(strInp, StringTable5.GetResourceId(318269), StringTable5.GetResourceId(80413))
	strInp = Replace(strInp, StringTable5.GetResourceId(268574), StringTable5.GetResourceId(80413))
	' Repeats until no occurrence is left, because one Replace pass can leave or form further
	' occurrences.
	Do While InStr(strInp, StringTable5.GetResourceId(317395)) > 0
		strInp = Replace(strInp, StringTable5.GetResourceId(317395), StringTable5.GetResourceId(80413))
	Loop
	NormalizeAndSplit = SplitOnDelimiter(strInp, saOut)
End Function
#End Region

#Region "ParseSegments"
Public Sub ParseSegments(ByRef intAction As Integer, ByRef strInp As String, ByRef saOut() As String)
	Dim strTmp1 As String
	strTmp1 = strInp
	' Runs at least once. The count goes back through intAction, overwriting the value it came in
	' with.
	Do
		strTmp1 = FormattingHelpers.ReplaceWithCompareMode(0, strTmp1, _
			StringTable5.GetResourceId(317395), StringTable5.GetResourceId(80413))
	Loop While InStr(strTmp1, StringTable5.GetResourceId(317395)) > 0
	intAction = SplitByAnyChar(strTmp1, StringTable5.GetResourceId(318274), saOut)
End Sub
#End Region

#Region "ParseNumericSeries"
Public Function ParseNumericSeries(ByRef intAction As Integer, _
	ByRef strInp As String, ByRef dblArray() As Double) As Integer
	Dim dblVal As Double
	Dim intErr As Integer
	Dim saItems(1) As String
	Dim intI As Integer, intX As Integer
	Dim intY As Integer, intCount As Integer
	Dim strWork As String
	
	strWork = Trim(strInp)
	If Len(strWork) > 0 Then
		' Replaces the one-slot saItems with the split result.
		intCount = NormalizeAndSplit(strWork, saItems)
		' One slot beyond the item count leaves room for the leading 1 that intAction 1 inserts.
		ReDim dblArray(intCount + 1)
		intY = 0
		For intX = 1 To intCount
			' Items that fail to convert (nonzero intErr) are dropped, so intY counts only
			' converted values and the array is packed without gaps.
			SpecialFunctions.ToDoubleOrZero(saItems(intX), dblVal, intErr)
			If intErr = 0 Then
				intY = intY + 1
				dblArray(intY) = dblVal
			End If
		Next intX
		' Shifts the values up one slot and puts 1 in slot 1. Example: converted values 3 and 5
		' become 1, 3, 5, and the function still returns 2. The inserted value is not counted.
		If intAction = 1 Then
			For intI = intY + 1 To 2 Step -1
				dblArray(intI) = dblArray(intI - 1)
			Next intI
			dblArray(1) = 1
		End If
	Else
		intY = 0
		' With empty input the shift loop (1 To 2 Step -1) runs zero times. For intAction 1 only
		' slot 1 is set to 1, and the count is 0.
		ReDim dblArray(1)
		If intAction = 1 Then
			For intI = intY + 1 To 2 Step -1
				dblArray(intI) = dblArray(intI - 1)
			Next intI
			dblArray(1) = 1
		End If
	End If
	ParseNumericSeries = intY
End Function
#End Region

#Region "SplitOnDelimiter"
Public Function SplitOnDelimiter(strInp As String, ByRef saOut() As String) As Integer
	Dim intI As Integer, intJ As Integer
	Dim intX As Integer, intWorkLng As Integer
	Dim strDelim As String
	
	' Works on the ByVal copy. It applies the same repeated rewrite as NormalizeAndSplit, so this
	' function can also be called directly.
	Do While InStr(strInp, StringTable5.GetResourceId(317395)) > 0
		strInp = FormattingHelpers.ReplaceWithCompareMode(0, strInp, _
			StringTable5.GetResourceId(317395), StringTable5.GetResourceId(80413))
	Loop
	
	' Len + 1 slots are enough because each character can end at most one item.
	intX = Len(strInp) + 1
	ReDim saOut(intX)
	
	intI = 1
	intJ = 1
	strDelim = StringTable5.GetResourceId(80413)
	For intX = 1 To Len(strInp)
		If InStr(strDelim, Mid(strInp, intX, 1)) Then
			intWorkLng = intX - intI
			If intWorkLng <= 0 Then
				saOut(intJ) = ""
			Else
				saOut(intJ) = Mid(strInp, intI, intWorkLng)
			End If
			intJ = intJ + 1
			intI = intX + 1
		End If
	Next intX
	
	saOut(intJ) = Mid(strInp, intI)
	
	ReDim Preserve saOut(intJ)
	SplitOnDelimiter = intJ
End Function
#End Region

#Region "ParseRangeHeader"
Public Sub ParseRangeHeader(ByRef strFullRange As String, _
	ByRef intFlag As Integer, ByRef dblVal As Double, _
	ByRef dblConfidence As Double, _
	ByRef strOut As String)
	Dim saResult() As String
	Dim intJ As Integer, intK As Integer
	Dim strTmp As String
	
	' Every output is reset first, so input that matches none of the three prefixes returns flag
	' 0, zero values and an empty message.
	strOut = ""
	dblVal = 0
	dblConfidence = 0
	intFlag = 0
	' Trimming and upper-casing make the prefix match case-insensitive. The tests check for a 9-,
	' 5- and 4-character prefix in that order, giving flag 3, 1 or 2.
	strTmp = UCase(Trim(strFullRange))
	If Left(strTmp, 9) = StringTable5.GetResourceId(318281) Then
		intJ = Len(strTmp)
		' A prefix with nothing after it is an error (flag -1). Otherwise exactly two items are
		' required. A non-numeric item becomes 0.
		If intJ > 9 Then
			strTmp = Trim(Right(strTmp, Len(strTmp) - 9))
			intK = NormalizeAndSplit(strTmp, saResult)
			Select Case intK
				Case 2
					intFlag = 3
					If IsNumeric(saResult(1)) Then
						dblVal = SpecialFunctions.NormalizeNumericString(saResult(1))
					Else
						dblVal = 0
					End If
					If IsNumeric(saResult(2)) Then
						dblConfidence = SpecialFunctions.NormalizeNumericString(saResult(2))
					Else
						dblConfidence = 0
					End If
				Case Else
					strOut = StringTable5.GetResourceId(318300)
					intFlag = -1
					Exit Sub
			End Select
		Else
			intFlag = -1
			strOut = StringTable5.GetResourceId(318452)
			Exit Sub
		End If
		
	ElseIf Left(strTmp, 5) = StringTable5.GetResourceId(318571) Then
		intJ = Len(strTmp)
		If intJ > 5 Then
			strTmp = Trim(Right(strTmp, Len(strTmp) - 5))
			intK = NormalizeAndSplit(strTmp, saResult)
			Select Case intK
				Case 2
					intFlag = 1
					If IsNumeric(saResult(1)) Then
						dblVal = SpecialFunctions.NormalizeNumericString(saResult(1))
					Else
						dblVal = 0
					End If
					If IsNumeric(saResult(2)) Then
						dblConfidence = SpecialFunctions.NormalizeNumericString(saResult(2))
					Else
						dblConfidence = 0
					End If
				Case Else
					strOut = StringTable5.GetResourceId(318300)
					intFlag = -1
					Exit Sub
			End Select
		Else
			intFlag = -1
			strOut = StringTable5.GetResourceId(318452)
			Exit Sub
		End If
		
	ElseIf Left(strTmp, 4) = StringTable5.GetResourceId(318582) Then
		intJ = Len(strTmp)
		' Unlike the other two prefixes, this one never fails. The flag is set before any checks,
		' and a missing, malformed or extra-item tail falls back to value 0 and confidence 1.
		intFlag = 2
		If intJ > 4 Then
			strTmp = Trim(Right(strTmp, Len(strTmp) - 4))
			intK = NormalizeAndSplit(strTmp, saResult)
			Select Case intK
				Case 2
					If IsNumeric(saResult(1)) Then
						dblVal = SpecialFunctions.NormalizeNumericString(saResult(1))
					Else
						dblVal = 0
					End If
					If IsNumeric(saResult(2)) Then
						dblConfidence = SpecialFunctions.NormalizeNumericString(saResult(2))
					Else
						dblConfidence = 1
					End If
				Case Else
					dblVal = 0
					dblConfidence = 1
			End Select
		Else
			dblVal = 0
			dblConfidence = 1
		End If
	End If
End Sub
#End Region

#Region "ExtractNumericValue"
Public Sub ExtractNumericValue(ByRef strRemoveChars As String, _
	ByRef strInp As String, ByRef dblVal As Double)
	Dim intI As Integer, intJ As Integer
	Dim strWork As String
	strWork = strInp
	intJ = Len(strRemoveChars)
	' Each character of strRemoveChars is passed in turn to FormattingHelpers.RemoveFirst on the
	' working copy. strWork is then reassigned, so the caller's strInp is not changed. Text that
	' is still non-numeric afterwards gives 0.
	For intI = 1 To intJ
		FormattingHelpers.RemoveFirst(strWork, Mid(strRemoveChars, intI, 1))
	Next intI
	If IsNumeric(strWork) Then
		dblVal = SpecialFunctions.NormalizeNumericString(strWork)
	Else
		dblVal = 0
	End If
End Sub
#End Region

#Region "ShowErrorMessage"
Public Sub ShowErrorMessage()
	' Reads the global Err object, so it must be called while the error being reported is still
	' current.
	Select Case Err.Number
		Case 32000
			MsgBox(StringTable5.GetResourceId(318591))
		Case 32001
			MsgBox(AppGlobals.NameList(1))
		Case 32002
			MsgBox(AppGlobals.ResultText)
			' Cleared after showing, so the same text is not shown again on a later 32002.
			AppGlobals.ResultText = ""
		Case 32003
			MsgBox(StringTable5.GetResourceId(318628))
		Case 32004
			MsgBox(StringTable5.GetResourceId(318978))
		Case 32005
			MsgBox(StringTable5.GetResourceId(319114))
		Case 32007
			MsgBox(StringTable5.GetResourceId(319151))
		Case 32766
			MsgBox(AppGlobals.NameList(500))
		Case 33000
			MsgBox(Err.Description)
		Case Else
			' Any other number gets the runtime's standard message text.
			MsgBox(ErrorToString(Err.Number))
	End Select
End Sub
#End Region

#Region "FindIndexOf"
' On entry intColWanted is the number of entries to search.
' On exit it holds the number of entries passed before the
' match, or -1 if there is no match.
Public Sub FindIndexOf(ByRef saCols() As String, _
	ByRef intColWanted As Integer, ByRef strResult As String)
	Dim intI As Integer, intJ As Integer, intX As Integer
	intX = UBound(saCols)
	intJ = intColWanted
	intColWanted = 0
	For intI = 1 To intJ
		' Stops at the array's upper bound even when more entries were asked for. Example:
		' saCols(1..3) = "a", "b", "c", searching 3 entries for "b" exits with 1. Duplicates
		' resolve to the first match.
		If intI > intX Then Exit For
		If saCols(intI) = strResult Then
			Exit Sub
		Else
			intColWanted = intColWanted + 1
		End If
	Next intI
	intColWanted = -1
End Sub
#End Region

#Region "ExtractInnerText"
' Removes the separator characters at the start and the end
' of the string.
Public Function ExtractInnerText(strInp As String) As String
Dim intX As Integer, intY As Integer
Dim intZ As Integer, intAdjLen As Integer
Dim intAdjPos As Integer, intLen As Integer

	strInp = Trim(strInp)
	intLen = Len(strInp)
	' One-character strings are tested against resources 312584 and 80413 directly, instead of the
	' separator set used for longer strings.
	Select Case intLen
		Case 0
			ExtractInnerText = ""
			Exit Function
		Case 1
			If strInp = StringTable5.GetResourceId(312584) Or _
				strInp = StringTable5.GetResourceId(80413) Then
				ExtractInnerText = ""
			Else
				ExtractInnerText = strInp
			End If
			Exit Function
	End Select
	
	intY = 0
	' intY is the position of the last leading character found in the resource 319483 set. intZ
	' counts the matching characters at the end.
	For intX = 1 To intLen
		If InStr(StringTable5.GetResourceId(319483), Mid(strInp, intX, 1)) = 0 Then
			Exit For
		End If
		intY = intX
	Next intX
	
	intZ = 0
	For intX = intLen To 1 Step -1
		If InStr(StringTable5.GetResourceId(319483), Mid(strInp, intX, 1)) = 0 Then
			Exit For
		End If
		intZ = intZ + 1
	Next intX
	
	intAdjPos = 1 + intY
	' When every character is a separator, both intY and intZ equal intLen, so the length is
	' negative and the result is "".
	intAdjLen = intLen - intY - intZ
	
	If intAdjLen > 0 Then
		ExtractInnerText = Mid(strInp, intAdjPos, intAdjLen)
	Else
		ExtractInnerText = ""
	End If
	
End Function
#End Region

#Region "RemoveQuotedSections"
Public Function RemoveQuotedSections(ByRef strFullRange As String, _
	ByRef strRemove As String, ByRef strAnchor As String, _
	ByRef strCloseAnchor As String) As String
	Dim intI As Integer, intJ As Integer, intLen As Integer
	Dim strChar As String, strResult As String
	
	intLen = Len(strFullRange)
	' Strings shorter than 3 characters, or with no opening anchor, are returned unchanged.
	If intLen < 3 Then
		RemoveQuotedSections = strFullRange
		Exit Function
	End If
	If InStr(strFullRange, strAnchor) = 0 Then
		RemoveQuotedSections = strFullRange
		Exit Function
	End If
	
	intJ = 0
	strResult = ""
	For intI = 1 To intLen
		strChar = Mid(strFullRange, intI, 1)
		' intJ is 1 inside a section. The branch order lets one character serve as both anchors:
		' when open and close are the same character it opens outside and closes inside. Anchors
		' are kept, and only strRemove characters inside a section are dropped. Example: anchors
		' '"' and remove ' ' turn a "b c" d into a "bc" d. An unclosed section strips to the end.
		If strChar = strAnchor And intJ = 0 Then
			intJ = 1
			strResult = strResult + strChar
		ElseIf intJ = 1 And strChar = strCloseAnchor Then
			intJ = 0
			strResult = strResult + strChar
		ElseIf intJ = 0 Then
			strResult = strResult + strChar
		ElseIf strChar <> strRemove Then
			strResult = strResult + strChar
		End If
	Next intI
	
	RemoveQuotedSections = strResult
End Function
#End Region

#Region "TrimTrailingSeparator"
Public Sub TrimTrailingSeparator(ByRef strInp As String)
	' The trimmed string is written back through ByRef even when no character is removed. At most
	' one trailing character goes.
	strInp = Trim(strInp)
	If Right(strInp, 1) = StringTable5.GetResourceId(21941) Or _
		Right(strInp, 1) = StringTable5.GetResourceId(78944) Then
		strInp = Left(strInp, Len(strInp) - 1)
	End If
End Sub
#End Region

#Region "StripTrailingCharacter"
Public Function StripTrailingCharacter( _
	ByRef strInp As String) As String
	Dim intLen As Integer
	If Right(strInp, 1) = StringTable5.GetResourceId(78953) Then
		intLen = Len(strInp)
		' A string made up only of that character is returned unchanged rather than emptied. The
		' input itself is never modified.
		If intLen > 1 Then
			StripTrailingCharacter = Left(strInp, intLen - 1)
		Else
			StripTrailingCharacter = strInp
		End If
	Else
		StripTrailingCharacter = strInp
	End If
End Function
#End Region

#Region "ParseClampedValues"
Public Function ParseClampedValues(intAction As Integer, _
	strInp As String, ByRef dblArray() As Double, _
	dblLowerLimit As Double, dblUpperLimit As Double) _
	As Integer
	Dim datStep As Double
	Dim strDelim As String
	Dim intI As Integer, intX As Integer, intY As Integer
	Dim intMax As Integer, intWorkLng As Integer, intParts As Integer
	Dim sTemp As String
	Dim saData(1) As String
	Dim saWork(1) As String
	Dim saSub(1) As String
	Dim datValue As Double, datA As Double, datZ As Double
	
	' intAction selects the character that separates start from end within an item: resource 78953
	' for 0, resource 305339 otherwise.
	Select Case intAction
		Case 0
			strDelim = StringTable5.GetResourceId(78953)
		Case Else
			strDelim = StringTable5.GetResourceId(305339)
	End Select
	
	sTemp = Trim(strInp)
	If Len(sTemp) < 1 Then
		intY = 0
	Else
		intMax = 100
		' Starts with 100 slots. Values go from index 1, and the return value counts only filled
		' slots.
		ReDim dblArray(intMax)
		intX = NormalizeAndSplit(sTemp, saData)
		intY = 0
		For intI = 1 To intX
			sTemp = Trim(saData(intI))
			If Len(sTemp) > 0 Then
				' One part gives a single value (start = end, step 1). Two parts give start and
				' end, and the second part is split again on resource 55889 when that string is
				' present, yielding end and step. Three or more parts mark the item as unusable.
				intWorkLng = SplitByAnyChar(sTemp, strDelim, saWork)
				Select Case intWorkLng
					Case 1
						If IsNumeric(saWork(1)) Then
							datA = SpecialFunctions.NormalizeNumericString(saWork(1))
							If datA < dblLowerLimit _
								Then datA = dblLowerLimit
							If datA > dblUpperLimit _
								Then datA = dblUpperLimit
						Else
							' AppGlobals.MinDoubleLimit marks a non-numeric bound, and items
							' carrying it are skipped before expansion.
							datA = AppGlobals.MinDoubleLimit
						End If
						datZ = datA
						datStep = 1
					Case 2
						' Removes the resource 55617 string from the end part before checking it
						' for a step separator.
						FormattingHelpers.RemoveFirst(saWork(2), StringTable5.GetResourceId(55617))
						If InStr(saWork(2), StringTable5.GetResourceId(55889)) = 0 Then
							datStep = 1
							If IsNumeric(saWork(1)) Then
								datA = SpecialFunctions.NormalizeNumericString(saWork(1))
								If datA < dblLowerLimit _
									Then datA = dblLowerLimit
								If datA > dblUpperLimit _
									Then datA = dblUpperLimit
							Else
								datA = AppGlobals.MinDoubleLimit
							End If
							If IsNumeric(saWork(2)) Then
								datZ = SpecialFunctions.NormalizeNumericString(saWork(2))
								If datZ < dblLowerLimit _
									Then datZ = dblLowerLimit
								If datZ > dblUpperLimit _
									Then datZ = dblUpperLimit
							Else
								datZ = AppGlobals.MinDoubleLimit
							End If
						Else
							intParts = SplitByAnyChar(saWork(2), _
								StringTable5.GetResourceId(55889), saSub)
							If IsNumeric(saWork(1)) Then
								datA = SpecialFunctions.NormalizeNumericString(saWork(1))
								If datA < dblLowerLimit _
									Then datA = dblLowerLimit
								If datA > dblUpperLimit _
									Then datA = dblUpperLimit
							Else
								datA = AppGlobals.MinDoubleLimit
							End If
							If IsNumeric(saSub(1)) Then
								datZ = SpecialFunctions.NormalizeNumericString(saSub(1))
								If datZ < dblLowerLimit _
									Then datZ = dblLowerLimit
								If datZ > dblUpperLimit _
									Then datZ = dblUpperLimit
							Else
								datZ = AppGlobals.MinDoubleLimit
							End If
							If IsNumeric(saSub(2)) Then
								datStep = SpecialFunctions.NormalizeNumericString(saSub(2))
							Else
								datStep = 1
							End If
						End If
					Case Else
						datA = AppGlobals.MinDoubleLimit
						datZ = AppGlobals.MinDoubleLimit
				End Select
				' Ordering the bounds makes reversed input expand upward. The step is then made
				' positive. Example: 10 to 2 with step -2 gives 2, 4, 6, 8, 10.
				If datA > datZ Then
					SpecialFunctions.SwapDoubleValues(datA, datZ)
				End If
				If datA <> AppGlobals.MinDoubleLimit And datZ <> AppGlobals.MinDoubleLimit Then
					If datA <= datZ Then
						datStep = Math.Abs(datStep)
					Else
						datStep = -Math.Abs(datStep)
					End If
					' A zero step would never advance the loop, so it becomes 1.
					If datStep = 0 Then datStep = 1
					' Each item is expanded here, with values stored from index 1. Example: start
					' 8, end 15, step 2 and an upper limit of 10 give 8 and 10, since the end is
					' clamped before expansion. A sum a rounding error past the end (2.22 + 4 =
					' 6.2200000000000006), within a billionth of the step, is kept as the end, and
					' each value is taken at 15 digits, as typed out (2.22 + 2 is 4.22).
					For datValue = datA To datZ + datStep * 0.000000001 Step datStep
						intY = intY + 1
						' Grows by 100 slots at a time, so the 101st value makes it 200. Past
						' AppGlobals.BatchSize it shows a message with the input and raises error
						' 32007, which ends the parse.
						If intY > intMax Then
							intMax = intMax + 100
							If intMax <= AppGlobals.BatchSize Then
								ReDim Preserve dblArray(intMax)
							Else
								MsgBox(StringTable5.GetResourceId(319488) & strInp)
								Error 32007
							End If
						End If
						dblArray(intY) = Math.Min(CDbl(CStr(datValue)), datZ)
					Next datValue
				End If
			End If
		Next intI
		
		' Frees the work arrays. dblArray keeps its spare slots, so callers must use the returned
		' count.
		ReDim saData(0)
		ReDim saWork(0)
		sTemp = ""
	End If
	ParseClampedValues = intY
End Function
#End Region

#Region "ProcessRangeRequest"
Public Sub ProcessRangeRequest(strSpec As String, strDefault As String, _
	dblLowerLimit As Double, dblUpperLimit As Double, _
	ByRef intCount As Integer, ByRef dblArray() As Double, _
	ByRef strErrMsg As String)
	Dim strTmp As String
	strErrMsg = ""
	strTmp = Trim(UCase(strSpec))
	' Input equal to strDefault (trimmed, case-insensitive) means no values: count 0, no message,
	' and dblArray left as it was.
	If strTmp = Trim(UCase(strDefault)) Then
		intCount = 0
	ElseIf InStr(strTmp, StringTable5.GetResourceId(317740)) > 0 Then
		If InStr(strTmp, StringTable5.GetResourceId(317735)) = 0 Then
			' Appends the resource 319521 text when the resource 317735 text is absent, then hands
			' the spec to PanelModule.ParseIntervalSpec, which sets the count and any message.
			strTmp = strTmp & StringTable5.GetResourceId(319521)
		End If
		intCount = PanelModule.ParseIntervalSpec(strTmp, dblUpperLimit, _
			dblLowerLimit, dblArray, -1, 2, strErrMsg)
	Else
		' Otherwise the upper-cased text is parsed as a value list using the resource 78953
		' separator. An empty result sets the resource 319532 message.
		intCount = ParseClampedValues(0, strTmp, dblArray, _
			dblLowerLimit, dblUpperLimit)
		If intCount = 0 Then
			strErrMsg = StringTable5.GetResourceId(319532)
		End If
	End If
End Sub
#End Region

#Region "ReadIntegerField"
Public Function ReadIntegerField(objField As Object) As Integer
	Dim saParts() As String
	Dim intParts As Integer
	intParts = SplitByAnyChar(CStr(objField), StringTable5.GetResourceId(314102), saParts)
	' Requires exactly one delimiter from the resource 314102 set, giving two parts. CInt rounds a
	' fractional second part to the nearest even integer and raises an overflow error outside the
	' Integer range.
	If intParts = 2 Then
		If IsNumeric(saParts(2)) Then
			ReadIntegerField = CInt(saParts(2))
		Else
			ReadIntegerField = 0
		End If
	Else
		ReadIntegerField = 0
	End If
End Function
#End Region

#Region "SplitAtDelimiter"
Public Sub SplitAtDelimiter(ByRef strInp As String, _
	ByRef strDelim As String, ByRef intValue As Integer, _
	ByRef strRest As String)
	Dim intI As Integer, intPos As Integer, intLen As Integer
	Dim strNumber As String, strChar As String
	
	intLen = strInp.Length
	strNumber = ""
	intPos = 0
	For intI = 1 To intLen
		strChar = Mid(strInp, intI, 1)
		' Compares one character at a time against the whole strDelim. A strDelim longer than one
		' character never matches, so the whole string is collected.
		If strChar <> strDelim Then
			strNumber = strNumber & strChar
		Else
			intPos = intI
			Exit For
		End If
	Next intI
	
	If Len(strNumber) > 0 Then
		' The text before the delimiter goes straight to CInt, so non-numeric text raises a
		' conversion error to the caller. Example: "12;abc " with ";" gives 12 and "abc".
		intValue = CInt(strNumber)
	Else
		intValue = 0
	End If
	
	intLen = intLen - intPos
	' With no delimiter (intPos 0) or nothing after it, the rest is "". Otherwise only trailing
	' spaces are trimmed.
	If intPos > 0 And intLen >= 1 Then
		strRest = RTrim(Mid(strInp, intPos + 1, intLen))
	Else
		strRest = ""
	End If
End Sub
#End Region

#Region "SplitTrailingNumber"
Public Sub SplitTrailingNumber(ByRef strInp As String, _
	ByRef strLeading As String, ByRef intValue As Integer)
	Dim intI As Integer, intPos As Integer, intLen As Integer
	Dim strNumber As String, strChar As String
	
	intLen = strInp.Length
	strNumber = ""
	intPos = 0
	' Scans backwards and stops at the first non-numeric character. Example: "Item42" gives 42 and
	' "Item". An all-digit string gives its number and an empty leading part.
	For intI = intLen To 1 Step -1
		strChar = Mid(strInp, intI, 1)
		If IsNumeric(strChar) Then
			strNumber = strChar & strNumber
		Else
			intPos = intI
			Exit For
		End If
	Next intI
	
	If Len(strNumber) > 0 Then
		intValue = CInt(strNumber)
	Else
		intValue = 0
	End If
	
	If intPos >= 1 Then
		' The leading part ends with the first non-digit found, so the two outputs together make
		' up the whole input.
		strLeading = Mid(strInp, 1, intPos)
	Else
		strLeading = ""
	End If
End Sub
#End Region

#Region "SplitByString"
Public Function SplitByString(sInp As String, _
	sDelim As String, ByRef saOut() As String) As Integer
	
	Dim intI As Integer, intJ As Integer
	Dim intX As Integer, intWorkLng As Integer
	Dim varDelimLen As Object
	
	varDelimLen = Len(sDelim)
	intX = Len(sInp) + 8
	ReDim saOut(intX)
	
	intI = 1
	intJ = 1
	' Tests each window of delimiter length. With equal lengths, InStr is nonzero only when the
	' window equals sDelim.
	For intX = 1 To Len(sInp) - varDelimLen + 1
		If InStr(sDelim, Mid(sInp, intX, varDelimLen)) Then
			intWorkLng = intX - intI
			If intWorkLng <= 0 Then
				saOut(intJ) = ""
			Else
				saOut(intJ) = Mid(sInp, intI, intWorkLng)
			End If
			intJ = intJ + 1
			' Skips past the whole delimiter. Example: "a--b" with "--" matches at 2, stores "a",
			' resumes at 4 and returns 2 with "b" as the last item.
			intI = intX + varDelimLen
		End If
	Next intX
	
	saOut(intJ) = Mid(sInp, intI)
	
	ReDim Preserve saOut(intJ)
	SplitByString = intJ
End Function
#End Region

End Module
End Namespace
