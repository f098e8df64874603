Namespace Charting
Module SummaryWriter
	''' <summary>
	''' Packs items into report rows of seven cells, reading items from index 1. The first row takes
	''' items 1 to 7; later rows leave cell 1 empty and take six items each, so count 10 gives rows
	''' of 7 and 3.
	''' </summary>
	Public Sub BuildReportRow(
		ByRef count As Integer _
		, ByRef items As Object() _
		, ByRef layout As PassStructures.PlotLayout _
	)
		Dim cells As Object()
		Dim index As Integer
		Dim column As Integer = 0
		For index = 1 To count
			column = column + 1
			If column = 1 Then
				ReDim cells(7)
				If index <> 1 Then column = 2
			End If
			cells(column) = items(index)
			' The last row is written even when only partly filled, and its unused cells stay
			' Nothing.
			If column = 7 Or index = count Then
				Call ReportWriter.InvokeLateCall(
					cells(1), 0, cells(2),
					0, cells(3), 0,
					cells(4), 0, cells(5),
					0, cells(6), 0,
					cells(7), 0, layout
				)
				column = 0
			End If
		Next index
	End Sub

	''' <summary>
	''' Cell 1 of the first row holds the label and each row holds up to six values, so count 8
	''' gives values 1-6 and then 7-8. With count 0 nothing is written and average becomes NaN.
	''' </summary>
	Public Sub AccumulateColumnTotals(
		ByRef label As String _
		, ByRef count As Integer _
		, ByRef values As Double() _
		, ByRef formatIndex As Integer _
		, ByRef columnWidth As Integer _
		, ByRef average As Double _
		, ByRef layout As PassStructures.PlotLayout _
	)
		' Formatted display of summaries
		Dim cells As Object()
		Dim index As Integer
		Dim column As Integer = 0
		average = 0 'REINITIAL THE AVERAGE VARIABLE
		For index = 1 To count
			column = column + 1
			If column = 1 Then ' WE HAVE A NEW LINE, INITIALIZE
				ReDim cells(7)
				If index = 1 Then cells(1) = label
				column = 2 ' WE ALREADY HAVE THE FIRST COLUMN SET
			End If
			average = average + values(index) ' UPDATE THE AVERAGE OF ALL VALUES
			cells(column) = FormattingHelpers.FormatNumeric(values(index), AppGlobals.LabelsB(formatIndex))
			If column = 7 Or index = count Then ' WE ARE AT THE END OF A LINE
				Call ReportWriter.InvokeLateCall(
				cells(1), 0,
				cells(2), columnWidth,
				cells(3), columnWidth,
				cells(4), columnWidth,
				cells(5), columnWidth,
				cells(6), columnWidth,
				cells(7), columnWidth, layout
			)
				column = 0 ' INDICATE WE ARE STARTING WITH A NEW LINE
			End If
		Next
		average = average / count ' FINISH COMPUTING THE AVERAGE
	End Sub

End Module
End Namespace
