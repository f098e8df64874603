' Turns the parameter arrays of a plot into title and axis text, and adds a few small helpers that
' handle values around the AppGlobals.MinDoubleLimit sentinel. The four title builders follow one
' pattern. Each writes a header from the Y, X and optional group parameter names, then walks
' parameters 1 to CI.NP. For every parameter that is not excluded and not marked with the
' sentinel, it appends a name and value pair, then adds tail and test text and caps that list at
' 80 characters. Header, list and joined title go into SP.Labels with the axis captions.
' Complement, ClampSentinel and ComplementOrZero either keep the sentinel or turn it into 0
' instead of computing on it, and FindExtremeIndices fills whichever of two index slots are still
' zero.
Option Strict Off
Option Explicit On

Namespace Charting
Module PassChartCalculator

#Region "Compute Plot Titles Functions"

	''' <summary>
	''' Returns v unchanged whenever n1 differs from n2; only when they match does ManIndex choose
	''' between v and its complement. A ManIndex other than 0 or 1 leaves the result at its default
	''' of 0, so ResolveStep(2, 2, 5, 0.3) returns 0 while ResolveStep(2, 2, 1, 0.3) returns 0.7.
	''' </summary>
	Public Function ResolveStep(ByVal n1 As Integer, ByVal n2 As Integer, ByVal ManIndex As Integer, ByVal v As Double) As Double

		If n1 <> n2 Then
			ResolveStep = v
			Exit Function
		End If
		Select Case ManIndex
			Case 0
				ResolveStep = v
			Case 1
				ResolveStep = Complement(v)
		End Select
	End Function

	''' <summary>
	''' Maps Pex to 1 - Pex, e.g. 0.2 gives 0.8, except that an exact match of the sentinel is
	''' returned unchanged so callers can still detect a missing value.
	''' </summary>
	Public Function Complement(ByVal Pex As Double) As Double

		Dim ManProb As Double
		If Pex = AppGlobals.MinDoubleLimit Then
			Complement = AppGlobals.MinDoubleLimit
			Exit Function
		Else
			ManProb = 1 - Pex
		End If
		Complement = ManProb

	End Function

	''' <summary>
	''' Passes Pex through but turns the sentinel into 0, so a missing value reads as zero
	''' downstream.
	''' </summary>
	Public Function ClampSentinel(ByVal Pex As Double) As Double

		Dim ManProb As Double
		If Pex = AppGlobals.MinDoubleLimit Then
			ClampSentinel = 0
			Exit Function
		Else
			ManProb = Pex
		End If
		ClampSentinel = ManProb

	End Function

	''' <summary>
	''' Like Complement, but the sentinel becomes 0 instead of being kept; any other Pex gives 1 -
	''' Pex, e.g. 0.05 gives 0.95.
	''' </summary>
	Public Function ComplementOrZero(ByVal Pex As Double) As Double

		Dim ManProb As Double
		If Pex = AppGlobals.MinDoubleLimit Then
			ComplementOrZero = 0
			Exit Function
		Else
			ManProb = 1 - Pex
		End If
		ComplementOrZero = ManProb

	End Function

	''' <summary>
	''' Fills Nd2 and/or Nd3 with the indices of the largest and second-largest values among
	''' NumInt(1..Mindex), skipping indices already held in Nd1, Nd2 or Nd3. A slot is written only
	''' while it is still 0. NumInt must be valid for every index from 1 to Mindex.
	''' </summary>
	Public Sub FindExtremeIndices(ByVal Mindex As Integer, ByRef NumInt() As Integer, ByRef Nd1 As Integer, ByRef Nd2 As Integer, ByRef Nd3 As Integer, Optional ByVal nd4 As Integer = 0)

		If Nd2 > 0 And Nd3 > 0 Then Exit Sub

		Dim i, Kd2, Kd3 As Integer
		' Mn holds the largest value seen so far and Mx the runner-up. Both start at 0, so only
		' strictly positive entries are picked, and an array with no positive entries leaves Kd2
		' and Kd3 at 0.
		Dim Mn As Integer = 0
		Dim Mx As Integer = 0
		Kd2 = 0
		Kd3 = 0

		For i = 1 To Mindex

			If Not (i = Nd1) And Not (i = Nd2) And Not (i = Nd3) Then
				' A new maximum demotes the old one to runner-up. With NumInt(1..4) = 3, 7, 5, 7
				' and nothing excluded: after i=2, Kd2=2 and Kd3=1; i=3 makes Kd3=3. At i=4 the
				' tied 7 is not greater than Mn, so it replaces the runner-up, giving Kd2=2,
				' Kd3=4. Ties keep the earlier index as the maximum.
				If Mn < NumInt(i) Then
					' When the runner-up already equals the old maximum after a tie, Kd3 keeps
					' that tied index.
					If Mx < Mn Then
						Mx = Mn
						Kd3 = Kd2
					End If
					Mn = NumInt(i)
					Kd2 = i
				ElseIf Mx < NumInt(i) Then
					Mx = NumInt(i)
					Kd3 = i
				End If
			End If
		Next i

		' With Nd2 open, the largest index goes to Nd2 and the runner-up goes to Nd3 if that slot
		' is still open.
		If Nd2 = 0 Then
			' When nd4 is given and equals the largest index, the pair is swapped so nd4 lands in
			' Nd3 rather than Nd2; e.g. Kd2=4, Kd3=2, nd4=4 gives Nd2=2 and, if Nd3 was 0, Nd3=4.
			If nd4 > 0 Then
				If Kd2 = nd4 Then
					Nd2 = Kd3
					If Nd3 = 0 Then
						Nd3 = Kd2
					End If
				Else
					Nd2 = Kd2
					If Nd3 = 0 Then
						Nd3 = Kd3
					End If
				End If
			Else
				Nd2 = Kd2
				If Nd3 = 0 Then
					Nd3 = Kd3
				End If
			End If
		Else
			' Nd2 was already set and so excluded from the scan, which leaves the largest
			' remaining index to fill Nd3.
			If Nd3 = 0 Then
				Nd3 = Kd2
			End If
		End If

	End Sub

	''' <summary>
	''' Sets only the Interactive and PowerDisplay fields of fy to fixed codes; because fy is ByRef,
	''' the caller's structure is changed.
	''' </summary>
	Public Sub ApplyDefaultDisplay(ByRef Npt As Integer, ByRef fy As PassStructures.PassChartType, ByRef CI As PassStructures.PassPlotType, ByRef ManInt() As PassStructures.WorksheetData)

		fy.Interactive = 25
		fy.PowerDisplay = 26

	End Sub

	''' <summary>
	''' Builds the three-part chart title from Labels. T1 is a header naming the Y (ID1) and X (ID2)
	''' parameters, plus the group (RowZ) parameter when fy(RowZ) is not 1. T2 lists the remaining
	''' parameters as a label and a value formatted from column FlagUse of ExpUsed, followed by tail
	''' and test text. T joins the two.
	''' </summary>
	Public Sub BuildChartTitles(ByVal Rt As PassStructures.PassChartTitlesType, ByVal FlagUse As Integer, _
								 ByVal fy() As Integer, ByVal AxX() As Integer, ByVal ID1 As Integer, ByVal ID2 As Integer, _
								 ByVal RowZ As Integer, ByVal ExpUsed(,) As Double, ByVal Labels() As String, _
								 ByRef SP As Charting2.SpInParmsType, ByVal CI As PassStructures.PassPlotType)

		Dim PctVal As Double
		' Declared as Object, so appending it with & relies on Option Strict Off late binding.
		Dim PctStr As Object
		' Caps only the parameter list (T2), so the joined title T can be longer than this.
		Dim nch As Integer = 80
		Dim st1 As String
		Dim MChar As Integer
		Dim lStr As String
		Dim Mid As Integer
		Dim st2 As String
		Dim st3 As String
		' lStr is a suffix that is stripped from the end of the list and then placed between
		' header and list. MChar is how many trailing characters are compared against it, so the
		' strip happens only when Len(lStr) equals MChar.
		Select Case Rt.WithFlag
			Case 1
				lStr = StringTable5.GetResourceId(328879)
				MChar = 5
			Case 2
				lStr = StringTable5.GetResourceId(78953)
				MChar = 1
			Case 3
				lStr = StringTable5.GetResourceId(265937)
				MChar = 3
			Case Else
				lStr = StringTable5.GetResourceId(265965)
				MChar = 4
		End Select

		st1 = ""
		' A group count of 1 means no grouping. Mid becomes 0, which no loop index reaches, so the
		' group parameter is listed with the others instead of being excluded.
		Select Case fy(RowZ)
			Case 1
				Mid = 0
				st1 = Labels(ID1) + StringTable5.GetResourceId(328890) + Labels(ID2) + StringTable5.GetResourceId(80413)
			Case Else
				Mid = RowZ
				st1 = Labels(ID1) + StringTable5.GetResourceId(328890) + Labels(ID2)
				If Len(Labels(RowZ)) > 0 Then
					st1 = st1 + StringTable5.GetResourceId(328899) + Labels(RowZ) + StringTable5.GetResourceId(80413)
				End If
		End Select
		If Rt.LeadFlag = 1 Then
			st1 = Rt.LeadStr + StringTable5.GetResourceId(80413) + st1
		End If
		st2 = st1
		st3 = ""
		st1 = ""

		Dim jx1 As Integer
		Dim ii As Double
		For jx1 = 1 To CI.NP

			' And does not short-circuit in VB, so ExpUsed(jx1, FlagUse) is read for every jx1
			' from 1 to CI.NP, including skipped ones; the array must cover that whole range.
			If Not (jx1 = Mid) And Not (jx1 = ID1) And Not (jx1 = ID2) And ExpUsed(jx1, FlagUse) <> AppGlobals.MinDoubleLimit Then
				If Not (Len(Labels(jx1)) <= 0) Then
					st1 = st1 + StringTable5.GetResourceId(80413) + Labels(jx1) + StringTable5.GetResourceId(76574)
					' Select Case takes the first matching Case, so a parameter that is both
					' CI.PowerId and Rt.KFlag is formatted as power.
					Select Case jx1
						Case CI.PowerId
							With CI
								' With PowerDisplay nonzero the complement is shown, e.g. a stored
								' 0.2 prints as 0.8.
								If .PowerDisplay = 0 Then
									st1 = st1 + FormattingHelpers.FormatNumeric(ExpUsed(jx1, FlagUse), AppGlobals.LabelsB(AxX(jx1)))
								Else
									st1 = st1 + FormattingHelpers.FormatNumeric(1 - ExpUsed(jx1, FlagUse), AppGlobals.LabelsB(AxX(jx1)))
								End If
							End With

						Case Rt.KFlag
							With Rt
								' A negative entry at Rt.Kjt is a code rather than a value. -1
								' prints only KStr; a whole number such as -3 prints 3 in format
								' LabelsB(0) followed by KStr; a fraction such as -2.5 prints 2.5
								' in the KFmt format. A non-negative entry prints this column's
								' own value.
								If ExpUsed(.Kjt, FlagUse) < 0 Then
									If ExpUsed(.Kjt, FlagUse) = -1 Then
										st1 = st1 + .KStr
									ElseIf Int(Math.Abs(ExpUsed(.Kjt, FlagUse))) = Math.Abs(ExpUsed(.Kjt, FlagUse)) Then
										st1 = st1 + FormattingHelpers.FormatNumeric(Math.Abs(ExpUsed(.Kjt, FlagUse)), AppGlobals.LabelsB(0)) + .KStr
									Else
										st1 = st1 + FormattingHelpers.FormatNumeric(Math.Abs(ExpUsed(.Kjt, FlagUse)), AppGlobals.LabelsB(AxX(.KFmt))) + .KStr
									End If
								Else
									st1 = st1 + FormattingHelpers.FormatNumeric(ExpUsed(jx1, FlagUse), AppGlobals.LabelsB(AxX(jx1)))
								End If
							End With

						Case Rt.MFlag
							With Rt
								' Same coding as the KFlag case, read from Rt.Mjt and ending in
								' MStr.
								If ExpUsed(.Mjt, FlagUse) < 0 Then
									If ExpUsed(.Mjt, FlagUse) = -1 Then
										st1 = st1 + .MStr
									ElseIf Int(Math.Abs(ExpUsed(.Mjt, FlagUse))) = Math.Abs(ExpUsed(.Mjt, FlagUse)) Then
										st1 = st1 + FormattingHelpers.FormatNumeric(Math.Abs(ExpUsed(.Mjt, FlagUse)), AppGlobals.LabelsB(0)) + .MStr
									Else
										st1 = st1 + FormattingHelpers.FormatNumeric(Math.Abs(ExpUsed(.Mjt, FlagUse)), AppGlobals.LabelsB(AxX(.KFmt))) + .MStr
									End If
								Else
									st1 = st1 + FormattingHelpers.FormatNumeric(ExpUsed(jx1, FlagUse), AppGlobals.LabelsB(AxX(jx1)))
								End If
							End With

						Case Else
							' ARatio names the one column shown as a ratio; 0 means none, so every
							' column then takes the plain or percent path.
							If Rt.ARatio = 0 Or Rt.ARatio <> jx1 Then
								Select Case Rt.PctFlag
									' PctFlag 0 prints the raw value; any other value passes this
									' column and ExpUsed(1, FlagUse) to ComputePercentage and
									' appends the text it yields.
									Case 0
										st1 = st1 + FormattingHelpers.FormatNumeric(ExpUsed(jx1, FlagUse), AppGlobals.LabelsB(AxX(jx1)))
									Case Else
										'Add line for ANOVA the percent, %
										FormattingHelpers.ComputePercentage(ExpUsed(1, FlagUse), ExpUsed(jx1, FlagUse), Rt.Pct(jx1), AxX(jx1), AxX(jx1), PctVal, PctStr)
										st1 = st1 & PctStr

								End Select

							Else
								Select Case Rt.Special
									Case 1
										' With Special = 1 the value is divided by the previous
										' column's value; a zero there gives an infinite or NaN
										' Double rather than an exception.
										ii = ExpUsed(jx1, FlagUse) / ExpUsed(jx1 - 1, FlagUse)
									Case Else
										ii = ExpUsed(jx1, FlagUse)
								End Select
								' Values within 0.0001 of 1 print only S1: 1.00005 shows S1 alone,
								' while 1.5 is formatted with Rt.Fmt and then followed by S1.
								If Math.Abs(ii - 1) < 0.0001 Then
									st1 = st1 + Rt.S1
								Else
									st1 = st1 + FormattingHelpers.FormatNumeric(ii, AppGlobals.LabelsB(Rt.Fmt)) + Rt.S1

								End If
							End If
					End Select

				End If
			End If

		Next jx1

		' NumTails 1 and 2 each append their own resource text; any other count appends only the
		' resource that also precedes each parameter label.
		Select Case Rt.NumTails
			Case 1
				st1 = st1 + StringTable5.GetResourceId(328908)
			Case 2
				st1 = st1 + StringTable5.GetResourceId(328927)
			Case Else
				st1 = st1 + StringTable5.GetResourceId(80413)
		End Select

		st1 = st1 + Rt.TestName

		' Truncation comes before the suffix check, so the check sees the capped text, and a value
		' cut at character 80 stays as partial text.
		st1 = Trim(Left(st1, nch))
		If Right(st1, MChar) = lStr Then
			st1 = Trim(Left(st1, Len(st1) - MChar))
		End If
		st3 = st1

		' An empty lStr joins header and list directly with nothing between them.
		If Len(lStr) > 0 Then
			st1 = st2 + lStr + StringTable5.GetResourceId(80413) + st3
		Else
			st1 = st2 + st3
		End If

		SP.Labels.T = st1
		SP.Labels.T1 = st2
		SP.Labels.T2 = st3

		' Captions use the plain labels: X from ID2, Y from ID1, and G from RowZ even when
		' fy(RowZ) is 1.
		SP.Labels.X = Labels(ID2)
		SP.Labels.Y = Labels(ID1)
		SP.Labels.G = Labels(RowZ)

	End Sub

	''' <summary>
	''' Variant for a fixed parameter layout. The header uses MaxId and ID2Use plus an optional
	''' RowOffset group. List labels for column 1 and for columns outside 3 to 5 are picked by ID2
	''' from fixed slots of Labels. The list is joined to the header with its own resource text. All
	''' arguments are ByRef, but only SP is written.
	''' </summary>
	Public Sub BuildChartTitlesByRef(ByRef Rt As PassStructures.PassChartTitlesType, ByRef FlagUse As Integer, _
								 ByRef fy() As Integer, ByRef AxX() As Integer, ByRef ID1 As Integer, ByRef ID2 As Integer, _
								 ByRef RowZ As Integer, ByRef MaxId As Integer, ByRef ID1Use As Integer, ByRef ID2Use As Integer, _
								 ByRef ID2Offset As Integer, ByRef RowOffset As Integer, ByRef ExpUsed(,) As Double, _
								 ByRef Labels() As String, ByRef SP As Charting2.SpInParmsType, ByRef CI As PassStructures.PassPlotType)

		Dim j As Integer
		Dim k1 As Integer
		Dim st1 As String = ""
		' Here fy(ID2Offset) decides grouping; when it is 1, j is 0, so no column is left out on
		' the group's account.
		Select Case fy(ID2Offset)
			Case 1
				j = 0
				st1 = Labels(MaxId) + StringTable5.GetResourceId(328890) + Labels(ID2Use)
			Case Else
				j = ID2Offset
				st1 = Labels(MaxId) + StringTable5.GetResourceId(328890) + Labels(ID2Use)
				If Len(Labels(RowOffset)) > 0 Then
					st1 = st1 + StringTable5.GetResourceId(328899) + Labels(RowOffset)
				End If
		End Select

		Dim LabelStr As String
		Dim st2 As String = st1
		Dim st3 As String = ""
		st1 = ""
		For k1 = 1 To CI.NP

			If Not (k1 = j) And Not (k1 = RowZ) And Not (k1 = ID1Use) Then
				If ExpUsed(k1, FlagUse) <> AppGlobals.MinDoubleLimit Then
					' Columns 3 to 5 use their own labels. Column 1 takes Labels(1), (8) or (6),
					' and every other column takes Labels(2) or (7), depending on whether ID2 is
					' 0, 1 or larger. An empty chosen label drops the column from the list.
					Select Case k1
						Case 3, 4, 5
							LabelStr = Labels(k1)
						Case 1
							Select Case ID2
								Case 0
									LabelStr = Labels(1)
								Case 1
									LabelStr = Labels(8)
								Case Else
									LabelStr = Labels(6)
							End Select
						Case Else
							Select Case ID2
								Case 0
									LabelStr = Labels(2)
								Case 1
									LabelStr = Labels(7)
								Case Else
									LabelStr = Labels(7)
							End Select
					End Select

					If Len(LabelStr) > 0 Then
						st1 = st1 + StringTable5.GetResourceId(80413) + LabelStr + StringTable5.GetResourceId(76574)
						' Column 5 prints the complement when ID1 is nonzero, e.g. 0.1 becomes
						' 0.9.
						If k1 = 5 Then
							If ID1 = 0 Then
								st1 = st1 + FormattingHelpers.FormatNumeric(ExpUsed(k1, FlagUse), AppGlobals.LabelsB(AxX(k1)))
							Else
								st1 = st1 + FormattingHelpers.FormatNumeric(1 - ExpUsed(k1, FlagUse), AppGlobals.LabelsB(AxX(k1)))
							End If
						Else
							st1 = st1 + FormattingHelpers.FormatNumeric(ExpUsed(k1, FlagUse), AppGlobals.LabelsB(AxX(k1)))
						End If
					End If
				End If
			End If

		Next k1

		Select Case Rt.NumTails
			Case 1
				st1 = st1 + StringTable5.GetResourceId(328908)
			Case 2
				st1 = st1 + StringTable5.GetResourceId(328927)
			Case Else
				st1 = st1 + StringTable5.GetResourceId(80413)
		End Select

		st1 = st1 + Rt.TestName

		' Uses a fixed 80-character cap and a four-character strip against resource 265965,
		' matching the default WithFlag case of BuildChartTitles.
		st1 = Trim(Left(st1, 80))
		If Right(st1, 4) = StringTable5.GetResourceId(265965) Then
			st1 = Trim(Left(st1, Len(st1) - 4))
		End If
		st3 = st1
		st1 = st2 + StringTable5.GetResourceId(328946) + st3

		SP.Labels.T = st1
		SP.Labels.T1 = st2
		SP.Labels.T2 = st3

		st1 = ""

		SP.Labels.X = Labels(ID2Use)
		SP.Labels.Y = Labels(MaxId)

		' The group caption is written only when grouping is active; otherwise SP.Labels.G keeps
		' whatever it held before the call.
		If fy(ID2Offset) > 1 Then
			SP.Labels.G = Labels(RowOffset)
		End If

	End Sub

	''' <summary>
	''' Builds the same T1, T2 and T as BuildChartTitles, with these differences: text comes from
	''' Names, values use LabelsA formats, and preset text in Labels(k, FlagUse) is preferred over
	''' formatting. It also leaves out Rt.IdSkip and takes axis captions from Units.
	''' </summary>
	Public Sub BuildTitleLabels(ByRef Rt As PassStructures.PassChartTitlesType, ByRef FlagUse As Integer, _
								 ByRef fy() As Integer, ByRef AxX() As Integer, ByRef ID1 As Integer, ByRef ID2 As Integer, _
								 ByRef RowZ As Integer, ByRef ExpUsed(,) As Double, ByRef Labels(,) As String, _
								 ByRef Names() As String, ByRef Units() As String, ByRef SP As Charting2.SpInParmsType, ByRef CI As PassStructures.PassPlotType)

		Dim PctVal As Double
		Dim PctStr As Object
		Dim TryPt As Double
		Dim Mid As Integer
		Dim DumOut As Integer
		Dim k As Integer
		Dim nch As Integer = 80
		Dim st1 As String
		Dim MChar As Integer
		Dim lStr As String
		' Only three WithFlag cases exist here, so a WithFlag of 3 falls to the default suffix.
		Select Case Rt.WithFlag
			Case 1
				lStr = StringTable5.GetResourceId(328879)
				MChar = 5
			Case 2
				lStr = StringTable5.GetResourceId(78953)
				MChar = 1
			Case Else
				lStr = StringTable5.GetResourceId(265965)
				MChar = 4
		End Select

		st1 = ""
		Select Case fy(RowZ)
			Case 1
				Mid = 0
				st1 = Names(ID1) + StringTable5.GetResourceId(328890) + Names(ID2) + StringTable5.GetResourceId(80413)
			Case Else
				Mid = RowZ
				st1 = Names(ID1) + StringTable5.GetResourceId(328890) + Names(ID2)
				If Len(Names(RowZ)) > 0 Then
					st1 = st1 + StringTable5.GetResourceId(328899) + Names(RowZ) + StringTable5.GetResourceId(80413)
				End If
		End Select
		If Rt.LeadFlag = 1 Then
			st1 = Rt.LeadStr + StringTable5.GetResourceId(80413) + st1
		End If
		Dim st2 As String = st1
		Dim st3 As String = ""
		st1 = ""

		For k = 1 To CI.NP

			' DumOut collects every reason to leave parameter k out, and any single reason is
			' enough.
			DumOut = 0
			If k = Mid Then DumOut = 1
			If k = ID1 Then DumOut = 1
			If k = ID2 Then DumOut = 1
			If ExpUsed(k, FlagUse) = AppGlobals.MinDoubleLimit Then DumOut = 1
			If k = Rt.IdSkip Then DumOut = 1
			If DumOut = 0 Then
				If Len(Names(k)) > 0 Then

					st1 = st1 + StringTable5.GetResourceId(80413) + Names(k) + StringTable5.GetResourceId(76574)

					Select Case k

						Case CI.PowerId
							' Preset text is used as given whatever PowerDisplay is; only the
							' numeric fallback is complemented.
							If CI.PowerDisplay = 0 Then
								If Len(Labels(k, FlagUse)) > 0 Then
									st1 = st1 + Labels(k, FlagUse)
								Else
									st1 = st1 + FormattingHelpers.FormatNumeric(ExpUsed(k, FlagUse), AppGlobals.LabelsA(AxX(k)))
								End If
							Else
								If Len(Labels(k, FlagUse)) > 0 Then
									st1 = st1 + Labels(k, FlagUse)
								Else
									st1 = st1 + FormattingHelpers.FormatNumeric(1 - ExpUsed(k, FlagUse), AppGlobals.LabelsA(AxX(k)))
								End If
							End If

						Case Rt.KFlag
							' Negative codes at Rt.Kjt are handled as in BuildChartTitles but with
							' LabelsA formats, and the non-negative case formats the number
							' without looking for preset text.
							If ExpUsed(Rt.Kjt, FlagUse) < 0 Then
								If ExpUsed(Rt.Kjt, FlagUse) = -1 Then
									st1 = st1 + Rt.KStr
								ElseIf Int(Math.Abs(ExpUsed(Rt.Kjt, FlagUse))) = Math.Abs(ExpUsed(Rt.Kjt, FlagUse)) Then
									st1 = st1 + FormattingHelpers.FormatNumeric(Math.Abs(ExpUsed(Rt.Kjt, FlagUse)), AppGlobals.LabelsA(0)) + Rt.KStr
								Else
									st1 = st1 + FormattingHelpers.FormatNumeric(Math.Abs(ExpUsed(Rt.Kjt, FlagUse)), AppGlobals.LabelsA(AxX(Rt.KFmt))) + Rt.KStr
								End If
							Else
								st1 = st1 + FormattingHelpers.FormatNumeric(ExpUsed(k, FlagUse), AppGlobals.LabelsA(AxX(k)))
							End If

						Case Rt.MFlag
							' For MFlag the non-negative case does use preset text in Labels(k,
							' FlagUse) when present.
							If ExpUsed(Rt.Mjt, FlagUse) < 0 Then
								If ExpUsed(Rt.Mjt, FlagUse) = -1 Then
									st1 = st1 + Rt.MStr
								ElseIf Int(Math.Abs(ExpUsed(Rt.Mjt, FlagUse))) = Math.Abs(ExpUsed(Rt.Mjt, FlagUse)) Then
									st1 = st1 + FormattingHelpers.FormatNumeric(Math.Abs(ExpUsed(Rt.Mjt, FlagUse)), AppGlobals.LabelsA(0)) + Rt.MStr
								Else
									st1 = st1 + FormattingHelpers.FormatNumeric(Math.Abs(ExpUsed(Rt.Mjt, FlagUse)), AppGlobals.LabelsA(AxX(Rt.KFmt))) + Rt.MStr
								End If
							Else
								If Len(Labels(k, FlagUse)) > 0 Then
									st1 = st1 + Labels(k, FlagUse)
								Else
									st1 = st1 + FormattingHelpers.FormatNumeric(ExpUsed(k, FlagUse), AppGlobals.LabelsA(AxX(k)))
								End If
							End If

						Case Else
							If Rt.ARatio = 0 Or Rt.ARatio <> k Then
								Select Case Rt.PctFlag
									Case 0
										If Len(Labels(k, FlagUse)) > 0 Then
											st1 = st1 + Labels(k, FlagUse)
										Else
											st1 = st1 + FormattingHelpers.FormatNumeric(ExpUsed(k, FlagUse), AppGlobals.LabelsA(AxX(k)))
										End If
									Case Else
										' The percent path always formats through
										' ComputePercentage and ignores any preset text.
										FormattingHelpers.ComputePercentage(ExpUsed(1, FlagUse), ExpUsed(k, FlagUse), Rt.Pct(k), AxX(k), AxX(k), PctVal, PctStr)
										st1 = st1 & PctStr
								End Select
							Else
								Select Case Rt.Special
									Case 1
										TryPt = ExpUsed(k, FlagUse) / ExpUsed(k - 1, FlagUse)
									Case Else
										TryPt = ExpUsed(k, FlagUse)
								End Select
								If Math.Abs(TryPt - 1) < 0.0001 Then
									st1 = st1 + Rt.S1
								Else
									st1 = st1 + FormattingHelpers.FormatNumeric(TryPt, AppGlobals.LabelsA(Rt.Fmt)) + Rt.S1

								End If
							End If
					End Select


				End If
			End If

		Next k

		' For one or two tails, Rt.TailStr is placed between two separators instead of a fixed
		' resource.
		Select Case Rt.NumTails
			Case 1, 2
				st1 = st1 + StringTable5.GetResourceId(80413) + Rt.TailStr + StringTable5.GetResourceId(80413)
			Case Else
				st1 = st1 + StringTable5.GetResourceId(80413)
		End Select

		st1 = st1 + Rt.TestName

		' As in BuildChartTitles, only the list is capped, and a trailing lStr is removed before
		' the join.
		st1 = Trim(Left(st1, nch))
		If Right(st1, MChar) = lStr Then
			st1 = Trim(Left(st1, Len(st1) - MChar))
		End If
		st3 = st1
		If Len(lStr) > 0 Then
			st1 = st2 + lStr + StringTable5.GetResourceId(80413) + st3
		Else
			st1 = st2 + st3
		End If
		SP.Labels.T1 = st2
		SP.Labels.T2 = st3
		SP.Labels.T = st1

		st1 = ""

		' Every branch takes the caption from Units at the same index, so the X, Y and G captions
		' are Units(ID2), Units(ID1) and Units(RowZ) whatever PowerDisplay is.
		Select Case ID2
			Case Rt.IdBeta
				With CI
					If .PowerDisplay = 0 Then
						SP.Labels.X = Units(ID2)
					Else
						SP.Labels.X = Units(ID2)
					End If
				End With
			Case Rt.IdPower
				With CI
					If .PowerDisplay = 0 Then
						SP.Labels.X = Units(ID2)
					Else
						SP.Labels.X = Units(ID2)
					End If
				End With
			Case Else
				SP.Labels.X = Units(ID2)
		End Select
		Select Case ID1
			Case Rt.IdBeta
				With CI
					If .PowerDisplay = 0 Then
						SP.Labels.Y = Units(ID1)
					Else
						SP.Labels.Y = Units(ID1)
					End If
				End With

			Case Rt.IdPower
				With CI
					If .PowerDisplay = 0 Then
						SP.Labels.Y = Units(ID1)
					Else
						SP.Labels.Y = Units(ID1)
					End If
				End With

			Case Else
				SP.Labels.Y = Units(ID1)
		End Select
		' The group caption is written only when fy(RowZ) exceeds 1; otherwise SP.Labels.G keeps
		' its prior value.
		If fy(RowZ) > 1 Then
			Select Case RowZ
				Case Rt.IdBeta
					With CI
						If .PowerDisplay = 0 Then
							SP.Labels.G = Units(RowZ)
						Else
							SP.Labels.G = Units(RowZ)
						End If
					End With
				Case Rt.IdPower
					With CI
						If .PowerDisplay = 0 Then
							SP.Labels.G = Units(RowZ)
						Else
							SP.Labels.G = Units(RowZ)
						End If
					End With
				Case Else
					SP.Labels.G = Units(RowZ)
			End Select
		End If

	End Sub

	''' <summary>
	''' Follows the same flow as BuildTitleLabels, with three differences: values use LabelsB
	''' formats, the group name in the header has no trailing separator, and the power parameter's
	''' numeric fallback reads row 0 of ExpUsed.
	''' </summary>
	Public Sub BuildTitleLabelsAlternate(ByRef Rt As PassStructures.PassChartTitlesType, ByRef FlagUse As Integer, _
								 ByRef fy() As Integer, ByRef AxX() As Integer, ByRef ID1 As Integer, ByRef ID2 As Integer, _
								 ByRef RowZ As Integer, ByRef ExpUsed(,) As Double, ByRef Labels(,) As String, _
								 ByRef Names() As String, ByRef Units() As String, ByRef SP As Charting2.SpInParmsType, ByRef CI As PassStructures.PassPlotType)

		Dim PctVal As Double
		Dim PctStr As Object
		Dim TryPt As Double
		Dim Mid As Integer
		Dim DumOut As Integer
		Dim k As Integer
		Dim nch As Integer = 80
		Dim st1 As String
		Dim MChar As Integer
		Dim lStr As String
		Select Case Rt.WithFlag
			Case 1
				lStr = StringTable5.GetResourceId(328879)
				MChar = 5
			Case 2
				lStr = StringTable5.GetResourceId(78953)
				MChar = 1
			Case Else
				lStr = StringTable5.GetResourceId(265965)
				MChar = 4
		End Select

		st1 = ""
		Select Case fy(RowZ)
			Case 1
				Mid = 0
				st1 = Names(ID1) + StringTable5.GetResourceId(328890) + Names(ID2) + StringTable5.GetResourceId(80413)
			Case Else
				Mid = RowZ
				st1 = Names(ID1) + StringTable5.GetResourceId(328890) + Names(ID2)
				If Len(Names(RowZ)) > 0 Then
					st1 = st1 + StringTable5.GetResourceId(328899) + Names(RowZ)
				End If
		End Select
		If Rt.LeadFlag = 1 Then
			st1 = Rt.LeadStr + StringTable5.GetResourceId(80413) + st1
		End If
		Dim st2 As String = st1
		Dim st3 As String = ""
		st1 = ""

		For k = 1 To CI.NP

			DumOut = 0
			If k = Mid Then DumOut = 1
			If k = ID1 Then DumOut = 1
			If k = ID2 Then DumOut = 1
			If ExpUsed(k, FlagUse) = AppGlobals.MinDoubleLimit Then DumOut = 1
			If k = Rt.IdSkip Then DumOut = 1
			If DumOut = 0 Then
				If Len(Names(k)) > 0 Then

					st1 = st1 + StringTable5.GetResourceId(80413) + Names(k) + StringTable5.GetResourceId(76574)

					Select Case k
						Case CI.PowerId

							If CI.PowerDisplay = 0 Then
								If Len(Labels(k, FlagUse)) > 0 Then
									st1 = st1 + Labels(k, FlagUse)
								Else
									' With no preset text, the number shown comes from ExpUsed(0,
									' FlagUse), so row 0 of ExpUsed must exist.
									st1 = st1 + FormattingHelpers.FormatNumeric(ExpUsed(0, FlagUse), AppGlobals.LabelsB(AxX(k)))
								End If
							Else
								If Len(Labels(k, FlagUse)) > 0 Then
									st1 = st1 + Labels(k, FlagUse)
								Else
									st1 = st1 + FormattingHelpers.FormatNumeric(1 - ExpUsed(0, FlagUse), AppGlobals.LabelsB(AxX(k)))
								End If
							End If

						Case Rt.KFlag
							' Negative codes at Rt.Kjt follow the same -1, whole-number and
							' fractional rules as the other builders.
							If ExpUsed(Rt.Kjt, FlagUse) < 0 Then
								If ExpUsed(Rt.Kjt, FlagUse) = -1 Then
									st1 = st1 + Rt.KStr
								ElseIf Int(Math.Abs(ExpUsed(Rt.Kjt, FlagUse))) = Math.Abs(ExpUsed(Rt.Kjt, FlagUse)) Then
									st1 = st1 + FormattingHelpers.FormatNumeric(Math.Abs(ExpUsed(Rt.Kjt, FlagUse)), AppGlobals.LabelsB(0)) + Rt.KStr
								Else
									st1 = st1 + FormattingHelpers.FormatNumeric(Math.Abs(ExpUsed(Rt.Kjt, FlagUse)), AppGlobals.LabelsB(AxX(Rt.KFmt))) + Rt.KStr
								End If
							Else
								st1 = st1 + FormattingHelpers.FormatNumeric(ExpUsed(k, FlagUse), AppGlobals.LabelsB(AxX(k)))
							End If

						Case Rt.MFlag
							If ExpUsed(Rt.Mjt, FlagUse) < 0 Then
								If ExpUsed(Rt.Mjt, FlagUse) = -1 Then
									st1 = st1 + Rt.MStr
								ElseIf Int(Math.Abs(ExpUsed(Rt.Mjt, FlagUse))) = Math.Abs(ExpUsed(Rt.Mjt, FlagUse)) Then
									st1 = st1 + FormattingHelpers.FormatNumeric(Math.Abs(ExpUsed(Rt.Mjt, FlagUse)), AppGlobals.LabelsB(0)) + Rt.MStr
								Else
									st1 = st1 + FormattingHelpers.FormatNumeric(Math.Abs(ExpUsed(Rt.Mjt, FlagUse)), AppGlobals.LabelsB(AxX(Rt.KFmt))) + Rt.MStr
								End If
							Else
								If Len(Labels(k, FlagUse)) > 0 Then
									st1 = st1 + Labels(k, FlagUse)
								Else
									st1 = st1 + FormattingHelpers.FormatNumeric(ExpUsed(k, FlagUse), AppGlobals.LabelsB(AxX(k)))
								End If
							End If

						Case Else
							If Rt.ARatio = 0 Or Rt.ARatio <> k Then
								Select Case Rt.PctFlag
									Case 0
										If Len(Labels(k, FlagUse)) > 0 Then
											st1 = st1 + Labels(k, FlagUse)
										Else
											st1 = st1 + FormattingHelpers.FormatNumeric(ExpUsed(k, FlagUse), AppGlobals.LabelsB(AxX(k)))
										End If
									Case Else
										FormattingHelpers.ComputePercentage(ExpUsed(1, FlagUse), ExpUsed(k, FlagUse), Rt.Pct(k), AxX(k), AxX(k), PctVal, PctStr)
										st1 = st1 & PctStr

								End Select
							Else
								Select Case Rt.Special
									Case 1
										' A zero in the previous column yields an infinite or NaN
										' ratio here too, which then fails the near-1 test and is
										' formatted.
										TryPt = ExpUsed(k, FlagUse) / ExpUsed(k - 1, FlagUse)
									Case Else
										TryPt = ExpUsed(k, FlagUse)
								End Select
								If Math.Abs(TryPt - 1) < 0.0001 Then
									st1 = st1 + Rt.S1
								Else
									st1 = st1 + FormattingHelpers.FormatNumeric(TryPt, AppGlobals.LabelsB(Rt.Fmt)) + Rt.S1

								End If
							End If
					End Select
				End If
			End If
		Next k
		Select Case Rt.NumTails
			Case 1, 2
				st1 = st1 + StringTable5.GetResourceId(80413) + Rt.TailStr + StringTable5.GetResourceId(80413)
			Case Else
				st1 = st1 + StringTable5.GetResourceId(80413)
		End Select
		st1 = st1 + Rt.TestName

		' The list is capped at nch characters before the suffix check and the join.
		st1 = Trim(Left(st1, nch))
		If Right(st1, MChar) = lStr Then
			st1 = Trim(Left(st1, Len(st1) - MChar))
		End If
		st3 = st1
		If Len(lStr) > 0 Then
			st1 = st2 + lStr + StringTable5.GetResourceId(80413) + st3
		Else
			st1 = st2 + st3
		End If
		SP.Labels.T1 = st2
		SP.Labels.T2 = st3
		SP.Labels.T = st1
		st1 = ""
		' Captions come from Units at the axis indices, the same in each PowerDisplay branch.
		Select Case ID2
			Case Rt.IdBeta
				With CI
					If .PowerDisplay = 0 Then
						SP.Labels.X = Units(ID2)
					Else
						SP.Labels.X = Units(ID2)
					End If
				End With
			Case Rt.IdPower
				With CI
					If .PowerDisplay = 0 Then
						SP.Labels.X = Units(ID2)
					Else
						SP.Labels.X = Units(ID2)
					End If
				End With
			Case Else
				SP.Labels.X = Units(ID2)
		End Select
		Select Case ID1
			Case Rt.IdBeta
				With CI
					If .PowerDisplay = 0 Then
						SP.Labels.Y = Units(ID1)
					Else
						SP.Labels.Y = Units(ID1)
					End If
				End With
			Case Rt.IdPower
				With CI
					If .PowerDisplay = 0 Then
						SP.Labels.Y = Units(ID1)
					Else
						SP.Labels.Y = Units(ID1)
					End If
				End With
			Case Else
				SP.Labels.Y = Units(ID1)
		End Select

		' As in BuildTitleLabels, the group caption is set only when grouping is active.
		If fy(RowZ) > 1 Then
			Select Case RowZ
				Case Rt.IdBeta
					With CI
						If .PowerDisplay = 0 Then
							SP.Labels.G = Units(RowZ)
						Else
							SP.Labels.G = Units(RowZ)
						End If
					End With
				Case Rt.IdPower
					With CI
						If .PowerDisplay = 0 Then
							SP.Labels.G = Units(RowZ)
						Else
							SP.Labels.G = Units(RowZ)
						End If
					End With
				Case Else
					SP.Labels.G = Units(RowZ)
			End Select
		End If

	End Sub

#End Region

	''' <summary>
	''' Names the 0 and 1 values used for integer on/off flags.
	''' </summary>
	Public Enum FlagState As Integer
		Disabled = 0
		Enabled = 1
	End Enum

End Module
End Namespace
