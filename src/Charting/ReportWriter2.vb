' These routines serve a one-way design screen. WriteResultsToNotes turns the settings' group
' sizes into a power figure and writes a summary into the panel's notes, and LoadPass1WayRow
' copies a selected grid row back into the screen variables.
Namespace Charting
Module ReportWriter2

	Public Sub WriteResultsToNotes(ByRef groupCount As Double, ByRef effect As Double, ByRef alpha As Double, ByRef bound As Double, ByRef power As Double, ByRef beta As Double, ByRef settings As SampleSizeTypes.Pass1WayType, ByRef panel As PASS_2010.PanelFrm)
		Dim index As Integer
		Dim groupSizes(CInt(groupCount)) As Integer

		' groupSizes spans 0 to groupCount but is filled from 1, matching the 1-based Ni; CInt
		' rounds halves to even, so 6.5 becomes 6.
		For index = 1 To CInt(groupCount)
			groupSizes(index) = CInt(settings.Ni(index))
		Next index
		RankTests.ComputeBoundsProbability(settings.MCType_Renamed, CInt(groupCount), alpha, groupSizes, bound, beta)
		' Power is derived from the beta left after ComputeBoundsProbability. The notes text
		' alternates four resource strings with effect, alpha, bound and power.
		power = 1 - beta
		RichTextFormatter.SetFormattedText(panel.RichTextBox_Notes, StringTable5.GetResourceId(1223885) & CStr(effect) & StringTable5.GetResourceId(1223914) & CStr(alpha) & StringTable5.GetResourceId(1223925) & CStr(bound) & StringTable5.GetResourceId(1223936) & CStr(power))
		AppHelpers.ShowErrorInReport()
	End Sub

	Public Sub LoadPass1WayRow(ByRef flagA As Integer, ByRef flagB As Integer, ByRef row As Integer, ByRef resultA As Double, ByRef resultB As Double, ByRef value1 As Double, ByRef value2 As Double, ByRef value3 As Double, ByRef count As Double, ByRef gridValues(,) As Double, ByRef beta As Double, ByRef value5 As Double, ByRef power As Double, ByRef settings As SampleSizeTypes.Pass1WayType)
		'PURPOSE: Fill in the study design screen variables with
		'  values from selected row of the Grid.
		flagA = 0 : flagB = 0
		value1 = gridValues(1, row)
		value2 = gridValues(2, row)
		value3 = gridValues(3, row)
		count = gridValues(4, row)
		value5 = gridValues(5, row)
		power = gridValues(6, row)
		beta = 1 - power

		' Count is floored at 1 and value2 at 0.1, so a zero or blank cell never loads as such.
		If count < 1 Then
			count = 1
		End If
		If value2 <= 0 Then
			value2 = 0.1
		End If
		resultA = AppGlobals.MinDoubleLimit
		resultB = AppGlobals.MinDoubleLimit

	End Sub

End Module
End Namespace
