' Parses a panel's procedure text into the numbered groups of a ColorSet. Each line is upper-cased
' and cut off where "SEQ " begins, and its first letter picks the group kind. A, F, P and B lines
' each make a group with one type code and at most one whole number. A C line makes a group of
' condition rows, each holding a column, a comparison code, a value and a connector. Groups start
' at index 1, GroupCount names the last one filled, and any parse error empties the whole set.
Namespace Charting
	Partial Module Evaluator
		Public Sub LoadPanelItems(ByRef panelForm As PASS_2010.PanelFrm, ByRef colors As PassStructures.ColorSet)
			Dim item, firstChar As String
			Dim seqPos, itemNo As Integer
			Dim lineCount, itemCount, connector, parsedValue As Integer
			Dim line, columnText, valueText As String
			Dim lines() As String
			Dim items() As String
			Dim lineNo, status As Integer
			Dim condNo As Integer
			Dim sourceFile As New DataFile
			' Lines come back 1-based with lineCount entries, so the loop below runs from 1 to
			' lineCount.
			Call ReadProcedureLines(panelForm.ProcIdNum, lineCount, lines)
			' Room for indexes 0 to 2000. Because GroupCount is incremented before each use, index
			' 0 is never filled, and a 2001st group throws and is handled by the Catch.
			ReDim colors.Groups(2000)
			colors.CurrentGroup = 1
			colors.GroupCount = 0
			Try
				If lineCount > 0 Then
					' Only lines starting with A, F, P, B or C add a group. Lines starting with
					' any other letter, and blank lines, are passed over.
					For lineNo = 1 To lineCount
						line = UCase(lines(lineNo))
						seqPos = InStr(line, "SEQ ")
						' Example: for "A12 SEQ 4", seqPos is 5, so the line becomes "A12" and
						' firstChar is "A". A line that begins with "SEQ " is blanked and adds
						' nothing.
						Select Case seqPos 'Sequence
							Case 1
								line = ""
								firstChar = ""
							Case 0
								' Here firstChar comes from the trimmed text, but line itself
								' keeps any leading spaces.
								firstChar = UCase(Left(Trim(line), 1))
							Case Else
								line = UCase(Left(line, seqPos - 1))
								line = Trim(line)
								firstChar = Left(line, 1)
						End Select
						Select Case firstChar
							Case "A"
								' For A, F and P groups, the text left after the RemoveFirst calls
								' must be accepted by CInt. If it is not, the exception is caught
								' and every group is discarded.
								colors.GroupCount = colors.GroupCount + 1
								FormattingHelpers.RemoveFirst(line, "A")
								colors.Groups(colors.GroupCount).ItemType = 1
								colors.Groups(colors.GroupCount).ItemValue = CInt(line)
							Case "F"
								colors.GroupCount = colors.GroupCount + 1
								FormattingHelpers.RemoveFirst(line, "F")
								colors.Groups(colors.GroupCount).ItemType = 2
								colors.Groups(colors.GroupCount).ItemValue = CInt(line)
							Case "P"
								colors.GroupCount = colors.GroupCount + 1
								' For P, up to four prefixes are removed in this order before the
								' number is read, and the group gets type 3.
								FormattingHelpers.RemoveFirst(line, "P")
								FormattingHelpers.RemoveFirst(line, "T ")
								FormattingHelpers.RemoveFirst(line, "V ")
								FormattingHelpers.RemoveFirst(line, "F")
								parsedValue = CInt(line)
								colors.Groups(colors.GroupCount).ItemType = 3
								colors.Groups(colors.GroupCount).ItemValue = CInt(line)
							Case "B"
								' A B group gets only type 4. Its ItemValue keeps whatever the
								' ReDim above left in it.
								colors.GroupCount = colors.GroupCount + 1
								colors.Groups(colors.GroupCount).ItemType = 4
							Case "C"
								colors.GroupCount = colors.GroupCount + 1
								' Condition rows use indexes 1 to 10. condNo goes up for each
								' NANTCL or XANTCL token, so an eleventh row fails on this bound
								' and clears the whole set.
								ReDim colors.Groups(colors.GroupCount).Rows(10)
								line = UCase(Trim(line))
								itemCount = TextUtilities.NormalizeAndSplit(line, items)
								' Starting at 1 means token 1 is never read as a condition. The
								' loop stops once itemNo reaches itemCount.
								itemNo = 1
								' connector holds its value from one condition to the next. The
								' first row gets 0, and each later row takes the last connector
								' word seen. Example: cond, NANTCL, cond gives row 1 connector 0,
								' row 2 connector 1 and RowCount 2.
								connector = 0
								condNo = 1
								Do While itemNo < itemCount
									itemNo = itemNo + 1
									item = items(itemNo)
									item = Trim(item)
									If item = "SKIP" And itemNo >= itemCount Then
										' A SKIP with no token after it is ignored.
									ElseIf item = "SKIP" Then
										' SKIP consumes the next token as well.
										itemNo = itemNo + 1
										item = items(itemNo)
										item = Trim(item)
										' The token after SKIP changes the type of the whole C
										' group. An A token gives type 11 with a value and an F
										' token gives type 13 with a value. Any other token gives
										' type 14 and sets no value.
										If Left(item, 1) = "A" Then
											colors.Groups(colors.GroupCount).ItemType = 11
											FormattingHelpers.RemoveFirst(item, "A")
											colors.Groups(colors.GroupCount).ItemType = 11
											colors.Groups(colors.GroupCount).ItemValue = CInt(item)
										ElseIf Left(item, 1) = "F" Then
											colors.Groups(colors.GroupCount).ItemType = 13
											FormattingHelpers.RemoveFirst(item, "F")
											parsedValue = CInt(item)
											colors.Groups(colors.GroupCount).ItemType = 13
											colors.Groups(colors.GroupCount).ItemValue = CInt(item)
										Else
											colors.Groups(colors.GroupCount).ItemType = 14
										End If
									ElseIf item = "NANTCL" Then
										' A connector word only moves to the next row slot.
										' RowCount changes only when a condition token follows, so
										' a connector at the end of the line does not count a row.
										connector = 1
										condNo = condNo + 1
									ElseIf item = "XANTCL" Then
										connector = 2
										condNo = condNo + 1
									Else
										FormattingHelpers.RemoveFirst(item, "A")
										' RowCount is set to the slot being filled, so it ends as
										' the highest condition slot written.
										colors.Groups(colors.GroupCount).RowCount = condNo
										' The markers are tested in the order shown and the first
										' match wins, which sets the comparison code. The text
										' before the marker must be accepted by CInt as the column
										' index. The text after it is stored as a number when
										' IsNumeric accepts it, and as text otherwise.
										If InStr(item, "ON(") > 0 Then
											FormattingHelpers.SplitAtSeparator(item, "ON(", columnText, valueText)
											colors.Groups(colors.GroupCount).Rows(condNo).CompareKind = 6
											colors.Groups(colors.GroupCount).Rows(condNo).Connector = connector
											colors.Groups(colors.GroupCount).Rows(condNo).ColumnIndex = CInt(columnText)
											If IsNumeric(valueText) = True Then
												colors.Groups(colors.GroupCount).Rows(condNo).IsText = 0
												Call SpecialFunctions.ToDoubleOrZero(valueText, colors.Groups(colors.GroupCount).Rows(condNo).NumericValue, status)
											Else
												colors.Groups(colors.GroupCount).Rows(condNo).IsText = 1
												colors.Groups(colors.GroupCount).Rows(condNo).TextValue = valueText
											End If
										ElseIf InStr(item, "OF(") > 0 Then
											FormattingHelpers.SplitAtSeparator(item, "OF(", columnText, valueText)
											colors.Groups(colors.GroupCount).Rows(condNo).CompareKind = 4
											colors.Groups(colors.GroupCount).Rows(condNo).Connector = connector
											colors.Groups(colors.GroupCount).Rows(condNo).ColumnIndex = CInt(columnText)
											If IsNumeric(valueText) = True Then
												colors.Groups(colors.GroupCount).Rows(condNo).IsText = 0
												Call SpecialFunctions.ToDoubleOrZero(valueText, colors.Groups(colors.GroupCount).Rows(condNo).NumericValue, status)
											Else
												colors.Groups(colors.GroupCount).Rows(condNo).IsText = 1
												colors.Groups(colors.GroupCount).Rows(condNo).TextValue = valueText
											End If
										ElseIf InStr(item, "NOT(") > 0 Then
											FormattingHelpers.SplitAtSeparator(item, "NOT(", columnText, valueText)
											colors.Groups(colors.GroupCount).Rows(condNo).CompareKind = 5
											colors.Groups(colors.GroupCount).Rows(condNo).Connector = connector
											colors.Groups(colors.GroupCount).Rows(condNo).ColumnIndex = CInt(columnText)
											If IsNumeric(valueText) = True Then
												colors.Groups(colors.GroupCount).Rows(condNo).IsText = 0
												Call SpecialFunctions.ToDoubleOrZero(valueText, colors.Groups(colors.GroupCount).Rows(condNo).NumericValue, status)
											Else
												colors.Groups(colors.GroupCount).Rows(condNo).IsText = 1
												colors.Groups(colors.GroupCount).Rows(condNo).TextValue = valueText
											End If
										ElseIf InStr(item, StringTable5.GetResourceId(78956)) > 0 Then
											FormattingHelpers.SplitAtSeparator(item, StringTable5.GetResourceId(78956), columnText, valueText)
											colors.Groups(colors.GroupCount).Rows(condNo).CompareKind = 2
											colors.Groups(colors.GroupCount).Rows(condNo).Connector = connector
											colors.Groups(colors.GroupCount).Rows(condNo).ColumnIndex = CInt(columnText)
											If IsNumeric(valueText) = True Then
												colors.Groups(colors.GroupCount).Rows(condNo).IsText = 0
												Call SpecialFunctions.ToDoubleOrZero(valueText, colors.Groups(colors.GroupCount).Rows(condNo).NumericValue, status)
											Else
												colors.Groups(colors.GroupCount).Rows(condNo).IsText = 1
												colors.Groups(colors.GroupCount).Rows(condNo).TextValue = valueText
											End If
										ElseIf InStr(item, StringTable5.GetResourceId(78959)) > 0 Then
											FormattingHelpers.SplitAtSeparator(item, StringTable5.GetResourceId(78959), columnText, valueText)
											colors.Groups(colors.GroupCount).Rows(condNo).CompareKind = 3
											colors.Groups(colors.GroupCount).Rows(condNo).Connector = connector
											colors.Groups(colors.GroupCount).Rows(condNo).ColumnIndex = CInt(columnText)
											If IsNumeric(valueText) = True Then
												colors.Groups(colors.GroupCount).Rows(condNo).IsText = 0
												Call SpecialFunctions.ToDoubleOrZero(valueText, colors.Groups(colors.GroupCount).Rows(condNo).NumericValue, status)
											Else
												colors.Groups(colors.GroupCount).Rows(condNo).IsText = 1
												colors.Groups(colors.GroupCount).Rows(condNo).TextValue = valueText
											End If
										Else
											' A token that matches no earlier marker is split at
											' "EO(" and gets comparison code 1.
											FormattingHelpers.SplitAtSeparator(item, "EO(", columnText, valueText)
											colors.Groups(colors.GroupCount).Rows(condNo).CompareKind = 1
											colors.Groups(colors.GroupCount).Rows(condNo).Connector = connector
											colors.Groups(colors.GroupCount).Rows(condNo).ColumnIndex = CInt(columnText)
											If IsNumeric(valueText) = True Then
												colors.Groups(colors.GroupCount).Rows(condNo).IsText = 0
												Call SpecialFunctions.ToDoubleOrZero(valueText, colors.Groups(colors.GroupCount).Rows(condNo).NumericValue, status)
											Else
												colors.Groups(colors.GroupCount).Rows(condNo).IsText = 1
												colors.Groups(colors.GroupCount).Rows(condNo).TextValue = valueText
											End If
										End If
									End If
								Loop
						End Select
					Next
					' Loaded is set only after every line has parsed without error. The Catch
					' leaves it unchanged.
					colors.Loaded = 1
				End If
				' This trims the array to GroupCount + 1 entries, where index 0 is unused. When
				' there are no lines, only index 0 is kept.
				ReDim Preserve colors.Groups(colors.GroupCount)
			Catch
				' On any exception, all groups parsed so far are dropped, so callers see either
				' every group or none.
				colors.GroupCount = 0
				ReDim colors.Groups(0)
			End Try
		End Sub
	End Module
End Namespace
