' Writes one section of a simulation power report into layout, choosing the section by reportStep.
' The sections are text blocks (-2, 0), a run-size footnote (-1, 2), per-row power and alpha
' tables (3, 4), a summary sentence built in summaryLines (5), per-group mean and SD tables (6), a
' pairwise matrix (8), a header-only block (9) and per-row error-rate tables (10, 11). Table steps
' loop index from 1 to settings.NumJs and read that row from simResults, betaHolds, probs and the
' group data. They rewrite the page header whenever the cursor passes PageLimit. Steps 3, 4, 10
' and 11 then call back into step -1, which prints the footnote only while settings.TimeShown is
' 0. Every WriteReport call runs with AppGlobals margins zeroed and restores them straight
' afterwards.
Namespace Charting
Module PowerReportWriter
''' <summary>
''' Every argument is ByRef, so changes made here reach the caller. Table steps leave index at NumJs
''' + 1, leave cells holding the last row written, and may set settings.TimeShown. Step 5 is the
''' exception: it reads index as passed in rather than looping over it. It also reads cells(4),
''' cells(5) and cells(8) exactly as the caller left them.
''' </summary>
Public Sub WriteReportStep(ByRef reportStep As Integer, ByRef index As Integer, ByRef probs As Double(,), ByRef betaHolds() As SimulationMethods.BetaHold1Typeb,
ByRef summaryLines() As String, ByRef settings As SampleSizeTypes.Pass1WaySimType, ByRef simResults() As SimulationMethods.PASSM1SimTypeb, ByRef xData() As SimulationMethods.SimDataType,
ByRef yData() As SimulationMethods.SimDataType, ByRef groupDataA(,) As SimulationMethods.SimDataType, ByRef groupDataB(,) As SimulationMethods.SimDataType, ByRef rulers() As PassStructures.RulerType,
ByRef cells() As Object, ByRef layout As PassStructures.PlotLayout)
Dim dblFlag As Integer
Dim printSettings As MatrixOps.MatPrintType
Dim joinStyle As Integer
Dim savedTop As Integer
Dim savedLeft As Integer
Dim headerDone As Integer
Dim lowerRatio As Double
Dim upperRatio As Double
Dim validCount As Double
Dim notSigCount As Integer
Dim sigCount As Integer
Dim firstGroup As Integer
Dim lastGroup As Integer
Dim groupRow As Integer
Dim groupCol As Integer
Dim groupIdx As Integer
Dim dataSet As Integer
Dim colIdx As Integer
Dim defsShown As Integer
Dim testIdx As Integer
Dim testCol As Integer
Dim usedIdx As Integer
Dim maxValue As Double
Dim minValue As Double
Dim groupLabels() As String
Dim pairTotal As Double
Dim rejectTotal As Double
Dim nullTotal As Double
Dim altTotal As Double
Dim acceptTotal As Double
Dim lineCount As Integer
Dim unitLabels() As Object
Dim testNames() As Object
Dim ratio As Double
Dim resultText As String
Dim parmName As String
Dim defLines() As String
Dim sdSum As Double
Dim meanValue As Double
Dim lineText As String
Dim matrix As Double(,)
Dim resIdx As Integer
Dim typeIdx As Integer
' Values not listed below, such as 1 or 7, match no Case and write nothing.
Select Case reportStep
Case -2
' The reference block is written only when ShowRef is exactly 1, not for other nonzero values.
If settings.ShowRef = 1 Then
layout.SectionStarted = 1
' lineCount is an upper index, not a count: ReDim defLines(5) makes slots 0 to 5, all six are
' filled, and WrapTextLines receives the same bound together with a width of 110.
lineCount = 5
ReDim defLines(lineCount)
defLines(0) = StringTable5.GetResourceId(327930)
defLines(1) = StringTable5.GetResourceId(1056948)
defLines(2) = StringTable5.GetResourceId(1224964)
defLines(3) = StringTable5.GetResourceId(1191017)
defLines(4) = StringTable5.GetResourceId(1259153)
defLines(5) = StringTable5.GetResourceId(1364510)
ChartHelpers.WrapTextLines(110, lineCount, defLines, layout)
End If
Case -1
' TimeShown is set to 1 after the first print and settings is ByRef, so a run of steps 3, 4, 10
' and 11 prints this footnote once, after the first of them. The caller must reset TimeShown to 0
' before it can appear again.
If settings.TimeShown = 0 Then
' The footnote joins xData(1).NMaster, xData(1).NCnt and settings.Tm2 between fixed resource
' strings. Step 2 writes the same line.
ReportWriter.AppendText(StringTable5.GetResourceId(1112276) & xData(1).NMaster & StringTable5.GetResourceId(1259048) & xData(1).NCnt & StringTable5.GetResourceId(1048890) & settings.Tm2, 2, layout)
settings.TimeShown = 1
End If
Case 0
layout.SectionStarted = 1
' Fifteen slots (0 to 14) are allocated. Slots 13 and 14 are filled only when ShowCI is nonzero,
' yet the bound of 14 is passed to WrapTextLines either way.
lineCount = 14
ReDim defLines(lineCount)
defLines(0) = StringTable5.GetResourceId(1345423)
defLines(1) = StringTable5.GetResourceId(1364754)
defLines(2) = StringTable5.GetResourceId(1364884)
defLines(3) = StringTable5.GetResourceId(1365052)
defLines(4) = StringTable5.GetResourceId(1365163)
defLines(5) = StringTable5.GetResourceId(1365313)
defLines(6) = StringTable5.GetResourceId(1346317)
defLines(7) = StringTable5.GetResourceId(1346400)
defLines(8) = StringTable5.GetResourceId(1365479)
defLines(9) = StringTable5.GetResourceId(1346687)
defLines(10) = StringTable5.GetResourceId(1346762)
defLines(11) = StringTable5.GetResourceId(1346877)
defLines(12) = StringTable5.GetResourceId(1346994)
If settings.ShowCI <> 0 Then
defLines(13) = StringTable5.GetResourceId(1347115)
defLines(14) = StringTable5.GetResourceId(1356956)
End If
ChartHelpers.WrapTextLines(110, lineCount, defLines, layout)
Case 2
' This step does not change NotesShown, so it writes its note block on every call for as long as
' the flag stays 0.
If settings.NotesShown = 0 Then
' The (1, 1) then (0, 0) pair of SetScrollDirections calls brackets heading text here and in every
' table header below.
ReportWriter.SetScrollDirections(layout, 1, 1)
ReportWriter.AppendText(StringTable5.GetResourceId(31920), 0, layout)
ReportWriter.SetScrollDirections(layout, 0, 0)
ReportWriter.AppendText(StringTable5.GetResourceId(1112276) & xData(1).NMaster & StringTable5.GetResourceId(1259048) & xData(1).NCnt & StringTable5.GetResourceId(1048890) & settings.Tm2, 2, layout)
' The extra line appears when NMaster is nonzero and below twice N. For example, N = 500 and
' NMaster = 800 gives 800 < 1000, so the line is written; NMaster = 0 never triggers it.
If xData(1).NMaster < 2 * xData(1).N And xData(1).NMaster <> 0 Then
ReportWriter.AppendText(StringTable5.GetResourceId(1111984), 0, layout)
End If
ReportWriter.WriteEmptyRow(layout)
End If
Case 3
layout.SectionStarted = 1
' headerDone = 0 forces the header before the first row. The page-limit check at the end of each
' row clears it again, so a new header is written before the next row.
headerDone = 0
' index is the ByRef argument, so after the loop the caller sees NumJs + 1. Step -1 receives that
' value but does not use it.
For index = 1 To CInt(settings.NumJs)
If headerDone = 0 Then
ReportWriter.ApplyTabStops(rulers(1), layout)
layout.Ruler = rulers(1)
layout.PageTitle.Line2a = settings.RptTitle
' The increment grows with group count and definitions. For example, NGroups = 4 and ShowDefs = 1
' give 8 + 4 + 12 = 24.
AppGlobals.ProcessData.Increment = 8 + settings.NGroups + settings.ShowDefs * 12
' The margins are saved, zeroed only for WriteReport, and restored right away, so the tab-stop and
' text calls that follow use the normal margins.
savedLeft = AppGlobals.MarginLeft
savedTop = AppGlobals.MarginTop
AppGlobals.MarginLeft = 0
AppGlobals.MarginTop = 0
ReportWriter.WriteReport(layout)
AppGlobals.MarginTop = savedTop
AppGlobals.MarginLeft = savedLeft
ReportWriter.ApplyTabStops(rulers(1), layout)
ReportWriter.SetScrollDirections(layout, 1, 1)
ReportWriter.AppendTextAndReset(StringTable5.GetResourceId(1365675) & settings.NGroups & StringTable5.GetResourceId(1257691), StringTable5.GetResourceId(1260610), 0, layout)
ReportWriter.WriteEmptyRow(layout)
' Thirteen stop positions follow the count, then thirteen per-column flags, the first 0 and the
' rest 1. Step 4 uses the same shape with narrower spacing.
ReportWriter.SetRulerTabs(rulers(2), 13, 0.5, 1.4, 2.1, 2.8, 3.5, 4.2, 4.9, 5.6, 6.3, 7, 7.3, 7.7, 7.8, 0, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1)
ReportWriter.ApplyTabStops(rulers(2), layout)
' ReDim gives slots 0 to 20 and discards anything the caller left in cells. Slot 0 is never used.
ReDim cells(20)
ReDim unitLabels(20)
ReDim testNames(20)
testCol = 0
' Both loops walk the active tests and keep incrementing testCol, so the names appear twice. With
' three active tests, columns 1 to 3 and 4 to 6 hold the same names, matching the two power
' columns each test gets per row.
For testIdx = 0 To settings.NumTests - 1
If settings.TestActive(testIdx) <> 0 Then
testCol = testCol + 1
cells(testCol) = settings.TestName2(testIdx)
testNames(testCol) = settings.TestName1(testIdx)
unitLabels(testCol) = StringTable5.GetResourceId(326675)
End If
Next testIdx
For testIdx = 0 To settings.NumTests - 1
If settings.TestActive(testIdx) <> 0 Then
testCol = testCol + 1
cells(testCol) = settings.TestName2(testIdx)
testNames(testCol) = settings.TestName1(testIdx)
unitLabels(testCol) = StringTable5.GetResourceId(326675)
End If
Next testIdx
' Only slots 1 to 6 of testNames and cells reach the header rows. The four header rows are the
' name row, the short-name row and two rows of fixed column titles.
ReportWriter.InvokeLateCall("", 0, "", 0, "", 0, testNames(1), 0, testNames(2), 0, testNames(3), 0, testNames(4), 0, testNames(5), 0, testNames(6), 0, layout)
ReportWriter.InvokeLateCall("", 0, StringTable5.GetResourceId(1107922), 0, "", 0, cells(1), 0, cells(2), 0, cells(3), 0, cells(4), 0, cells(5), 0, cells(6), 0, layout)
ReportWriter.InvokeLateCall(StringTable5.GetResourceId(1347672), 0, StringTable5.GetResourceId(983791), 0, StringTable5.GetResourceId(983765), 0, StringTable5.GetResourceId(1357298), 0, StringTable5.GetResourceId(1357298), 0, StringTable5.GetResourceId(1357298), 0, StringTable5.GetResourceId(1357315), 0, StringTable5.GetResourceId(1357315), 0, StringTable5.GetResourceId(1357315), 0, layout)
ReportWriter.InvokeLateCall(StringTable5.GetResourceId(1174864), 0, StringTable5.GetResourceId(983861), 0, StringTable5.GetResourceId(1104439), 0, StringTable5.GetResourceId(326675), 0, StringTable5.GetResourceId(326675), 0, StringTable5.GetResourceId(326675), 0, StringTable5.GetResourceId(326675), 0, StringTable5.GetResourceId(326675), 0, StringTable5.GetResourceId(326675), 0, layout)
ReportWriter.SetScrollDirections(layout, 0, 0)
headerDone = 1
End If
' Each row starts from an empty array, so columns for tests that are not active print as blanks.
ReDim cells(20)
cells(1) = index
' cells(2) is the row's total size N(0) formatted with LabelsB(0), and cells(3) is probs(4, index)
' at the report-probability precision.
cells(2) = FormattingHelpers.FormatNumeric(simResults(index).N(0), AppGlobals.LabelsB(0))
cells(3) = FormattingHelpers.FormatNumeric(probs(4, index), AppGlobals.LabelsB(settings.DecimalRptProbs))
' testCol starts at 4, so the first value lands in cells(5). cells(4) stays empty and is skipped
' in the row call below.
testCol = 4
' The first pass takes PowerTrial(test, 0, 1) and the second pass takes PowerTrial(test, 0, 0).
' With two active tests, cells 5 and 6 hold the third-index-1 values and cells 7 and 8 the
' third-index-0 values.
For testIdx = 0 To settings.NumTests - 1
If settings.TestActive(testIdx) <> 0 Then
testCol = testCol + 1
cells(testCol) = FormattingHelpers.FormatNumeric(betaHolds(index).Hold.PowerTrial(testIdx, 0, 1), AppGlobals.LabelsB(settings.DecimalRptProbs))
End If
Next testIdx
For testIdx = 0 To settings.NumTests - 1
If settings.TestActive(testIdx) <> 0 Then
testCol = testCol + 1
cells(testCol) = FormattingHelpers.FormatNumeric(betaHolds(index).Hold.PowerTrial(testIdx, 0, 0), AppGlobals.LabelsB(settings.DecimalRptProbs))
End If
Next testIdx
' The row call passes cells 1 to 3 and then 5 to 14, each with alignment code 2. Slots beyond the
' last active test are empty strings.
ReportWriter.InvokeLateCall(cells(1), 2, cells(2), 2, cells(3), 2, cells(5), 2, cells(6), 2, cells(7), 2, cells(8), 2, cells(9), 2, cells(10), 2, cells(11), 2, cells(12), 2, cells(13), 2, cells(14), 2, layout)
' When the cursor has passed PageLimit, the next row triggers a full header again: WriteReport,
' title and the four column rows.
If AppGlobals.ProcessData.CursorPosition > AppGlobals.ProcessData.PageLimit Then
headerDone = 0
End If
Next index
' This re-enters the method with step -1 to add the run-size footnote under the table, subject to
' the TimeShown guard.
WriteReportStep(-1, index, probs, betaHolds, summaryLines, settings, simResults, xData, yData, groupDataA, groupDataB, rulers, cells, layout)
ReportWriter.WriteEmptyRow(layout)
Case 4
layout.SectionStarted = 1
headerDone = 0
' Step 4 repeats the layout of step 3 but has a single column per active test, filled from
' AlphaTrial(test, 0, 0).
For index = 1 To CInt(settings.NumJs)
If headerDone = 0 Then
ReportWriter.ApplyTabStops(rulers(1), layout)
layout.Ruler = rulers(1)
layout.PageTitle.Line2a = settings.RptTitle
AppGlobals.ProcessData.Increment = 8 + settings.NGroups + settings.ShowDefs * 12
savedLeft = AppGlobals.MarginLeft
savedTop = AppGlobals.MarginTop
AppGlobals.MarginLeft = 0
AppGlobals.MarginTop = 0
ReportWriter.WriteReport(layout)
AppGlobals.MarginTop = savedTop
AppGlobals.MarginLeft = savedLeft
ReportWriter.ApplyTabStops(rulers(1), layout)
ReportWriter.SetScrollDirections(layout, 1, 1)
ReportWriter.AppendTextAndReset(StringTable5.GetResourceId(1365742) & settings.NGroups & StringTable5.GetResourceId(1257691), StringTable5.GetResourceId(1347887), 0, layout)
ReportWriter.WriteEmptyRow(layout)
' Same 13-stop shape as step 3, spaced at 0.6 from the third stop on.
ReportWriter.SetRulerTabs(rulers(2), 13, 0.5, 1.4, 2, 2.6, 3.2, 3.8, 4.4, 5, 5.6, 6.2, 6.8, 7.7, 7.8, 0, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1)
ReportWriter.ApplyTabStops(rulers(2), layout)
ReDim cells(20)
' unitLabels gets one fixed label per active test, and the third header row prints unitLabels(1)
' to (5). Only five test names fit in the header here.
ReDim unitLabels(20)
ReDim testNames(20)
testCol = 0
For testIdx = 0 To settings.NumTests - 1
If settings.TestActive(testIdx) <> 0 Then
testCol = testCol + 1
cells(testCol) = settings.TestName2(testIdx)
testNames(testCol) = settings.TestName1(testIdx)
unitLabels(testCol) = StringTable5.GetResourceId(1347954)
End If
Next testIdx
ReportWriter.InvokeLateCall("", 0, StringTable5.GetResourceId(1107922), 0, "", 0, testNames(1), 0, testNames(2), 0, testNames(3), 0, testNames(4), 0, testNames(5), 0, layout)
ReportWriter.InvokeLateCall(StringTable5.GetResourceId(1347672), 0, StringTable5.GetResourceId(983791), 0, StringTable5.GetResourceId(983765), 0, cells(1), 0, cells(2), 0, cells(3), 0, cells(4), 0, cells(5), 0, layout)
ReportWriter.InvokeLateCall(StringTable5.GetResourceId(1174864), 0, StringTable5.GetResourceId(983861), 0, StringTable5.GetResourceId(1347954), 0, unitLabels(1), 0, unitLabels(2), 0, unitLabels(3), 0, unitLabels(4), 0, unitLabels(5), 0, layout)
ReportWriter.SetScrollDirections(layout, 0, 0)
headerDone = 1
End If
ReDim cells(20)
cells(1) = index
cells(2) = FormattingHelpers.FormatNumeric(simResults(index).N(0), AppGlobals.LabelsB(0))
cells(3) = FormattingHelpers.FormatNumeric(probs(4, index), AppGlobals.LabelsB(settings.DecimalRptProbs))
' As in step 3, cells(4) is left empty and the first alpha value goes to cells(5).
testCol = 4
For testIdx = 0 To settings.NumTests - 1
If settings.TestActive(testIdx) <> 0 Then
testCol = testCol + 1
cells(testCol) = FormattingHelpers.FormatNumeric(betaHolds(index).Hold.AlphaTrial(testIdx, 0, 0), AppGlobals.LabelsB(settings.DecimalRptProbs))
End If
Next testIdx
ReportWriter.InvokeLateCall(cells(1), 2, cells(2), 2, cells(3), 2, cells(5), 2, cells(6), 2, cells(7), 2, cells(8), 2, cells(9), 2, cells(10), 2, cells(11), 2, cells(12), 2, cells(13), 2, cells(14), 2, layout)
If AppGlobals.ProcessData.CursorPosition > AppGlobals.ProcessData.PageLimit Then
headerDone = 0
End If
Next index
WriteReportStep(-1, index, probs, betaHolds, summaryLines, settings, simResults, xData, yData, groupDataA, groupDataB, rulers, cells, layout)
ReportWriter.WriteEmptyRow(layout)
Case 5
' The sentence is built from six concatenated resource fragments. The calls below then substitute
' values for placeholder tokens in it, one token per call, all writing back into
' summaryLines(index).
summaryLines(index) = StringTable5.GetResourceId(1347963)
summaryLines(index) = summaryLines(index) & StringTable5.GetResourceId(1365843)
summaryLines(index) = summaryLines(index) & StringTable5.GetResourceId(1366027)
summaryLines(index) = summaryLines(index) & StringTable5.GetResourceId(1258491)
summaryLines(index) = summaryLines(index) & StringTable5.GetResourceId(1258673)
summaryLines(index) = summaryLines(index) & StringTable5.GetResourceId(1258847)
' The per-group size is N(0) divided by NGroups, formatted with LabelsB(1). For example, N(0) =
' 120 and NGroups = 4 give 30.
resultText = FormattingHelpers.FormatNumeric(simResults(index).N(0) / settings.NGroups, AppGlobals.LabelsB(1))
summaryLines(index) = FormattingHelpers.ReplaceWithFallback(summaryLines(index), StringTable5.GetResourceId(984859), resultText, StringTable5.GetResourceId(984866))
summaryLines(index) = FormattingHelpers.ReplaceWithFallback(summaryLines(index), StringTable5.GetResourceId(1167717), CStr(settings.NGroups), StringTable5.GetResourceId(984866))
summaryLines(index) = FormattingHelpers.ReplaceWithFallback(summaryLines(index), StringTable5.GetResourceId(1167733), CStr(simResults(index).N(0)), StringTable5.GetResourceId(984866))
summaryLines(index) = FormattingHelpers.ReplaceWithFallback(summaryLines(index), StringTable5.GetResourceId(1048488), settings.H0Dist, StringTable5.GetResourceId(984866))
summaryLines(index) = FormattingHelpers.ReplaceWithFallback(summaryLines(index), StringTable5.GetResourceId(1048497), settings.H1Dist, StringTable5.GetResourceId(984866))
' With Pairs(3) = 0 both ratios are written as 0, as the power table's Pairs ratios are.
If simResults(index).H.Sim.Pwr(settings.TestType).Pairs(3) > 0 Then
' For example, Pairs(0) = 30, Pairs(1) = 90 and Pairs(3) = 120 give lowerRatio 0.25 and upperRatio
' 0.75. Both are inserted with CStr, so they carry full precision rather than the report's decimal
' setting.
lowerRatio = simResults(index).H.Sim.Pwr(settings.TestType).Pairs(0) / simResults(index).H.Sim.Pwr(settings.TestType).Pairs(3)
upperRatio = simResults(index).H.Sim.Pwr(settings.TestType).Pairs(1) / simResults(index).H.Sim.Pwr(settings.TestType).Pairs(3)
Else
lowerRatio = 0
upperRatio = 0
End If
summaryLines(index) = FormattingHelpers.ReplaceWithFallback(summaryLines(index), StringTable5.GetResourceId(988278), CStr(lowerRatio), StringTable5.GetResourceId(984866))
summaryLines(index) = FormattingHelpers.ReplaceWithFallback(summaryLines(index), StringTable5.GetResourceId(1167708), CStr(upperRatio), StringTable5.GetResourceId(984866))
' cells(4), cells(5) and cells(8) are not set in this step. They hold whatever the caller's array
' contains when step 5 runs.
summaryLines(index) = FormattingHelpers.ReplaceWithFallback(summaryLines(index), StringTable5.GetResourceId(321874), cells(4), StringTable5.GetResourceId(984866))
summaryLines(index) = FormattingHelpers.ReplaceWithFallback(summaryLines(index), StringTable5.GetResourceId(1247304), cells(5), StringTable5.GetResourceId(984866))
resultText = FormattingHelpers.FormatNumeric(xData(0).Sm, AppGlobals.LabelsB(settings.DecimalMeans))
summaryLines(index) = FormattingHelpers.ReplaceWithFallback(summaryLines(index), StringTable5.GetResourceId(1200926), resultText, StringTable5.GetResourceId(984866))
' resultText is reused. After this line it holds yData(0).Sm formatted, and the
' ReplaceWithCompareMode call for token 322349 further down inserts that same value.
resultText = FormattingHelpers.FormatNumeric(yData(0).Sm, AppGlobals.LabelsB(settings.DecimalMeans))
summaryLines(index) = FormattingHelpers.ReplaceWithFallback(summaryLines(index), StringTable5.GetResourceId(1190784), resultText, StringTable5.GetResourceId(984866))
summaryLines(index) = FormattingHelpers.ReplaceWithFallback(summaryLines(index), StringTable5.GetResourceId(1048525), CStr(yData(1).NCnt), StringTable5.GetResourceId(984866))
summaryLines(index) = FormattingHelpers.ReplaceWithFallback(summaryLines(index), StringTable5.GetResourceId(988285), cells(8), StringTable5.GetResourceId(984866))
summaryLines(index) = FormattingHelpers.ReplaceWithCompareMode(0, summaryLines(index), StringTable5.GetResourceId(322349), resultText)
summaryLines(index) = FormattingHelpers.ReplaceWithCompareMode(0, summaryLines(index), StringTable5.GetResourceId(985016), settings.Test)
' With no used parameters, the parameter token is replaced by an empty string, so no list text is
' left in the sentence.
If settings.NumUsed > 0 Then
resultText = StringTable5.GetResourceId(1258942)
Select Case joinStyle
Case 2
For usedIdx = 1 To settings.NumUsed
' Mid takes the single character of Parms at position Used(usedIdx). Two specific characters are
' then swapped for alternate resource strings before the value is attached. For example, Used(1) =
' 3 takes the third character.
parmName = Mid(yData(1).P.Parms, settings.Used(usedIdx), 1)
If parmName = StringTable5.GetResourceId(310747) Then parmName = StringTable5.GetResourceId(1046712)
If parmName = StringTable5.GetResourceId(320579) Then parmName = StringTable5.GetResourceId(1046717)
resultText = resultText & parmName & StringTable5.GetResourceId(1065817) & FormattingHelpers.FormatNumeric(simResults(index).X(settings.Used(usedIdx)), AppGlobals.LabelsB(settings.DecimalMeans))
If usedIdx < settings.NumUsed Then resultText = resultText & StringTable5.GetResourceId(1059231)
Next usedIdx
Case Else
' The first item stands alone, middle items are joined with one separator and the last with
' another. With items A, B and C the result is A, separator 318269, B, separator 1167677, C. With
' two items only the last-item separator is used, and with one item there is no separator.
For usedIdx = 1 To settings.NumUsed
parmName = Mid(yData(1).P.Parms, settings.Used(usedIdx), 1)
If parmName = StringTable5.GetResourceId(310747) Then parmName = StringTable5.GetResourceId(1046712)
If parmName = StringTable5.GetResourceId(320579) Then parmName = StringTable5.GetResourceId(1046717)
parmName = parmName & StringTable5.GetResourceId(1065817) & FormattingHelpers.FormatNumeric(simResults(index).X(settings.Used(usedIdx)), AppGlobals.LabelsB(settings.DecimalMeans))
If usedIdx = 1 Then
resultText = parmName
ElseIf usedIdx = settings.NumUsed Then
resultText = resultText & StringTable5.GetResourceId(1167677) & parmName
Else
resultText = resultText & StringTable5.GetResourceId(318269) & parmName
End If
Next usedIdx
End Select
' The list built above is wrapped in a fixed prefix and suffix before it replaces the parameter
' token.
resultText = StringTable5.GetResourceId(1258942) & resultText & StringTable5.GetResourceId(136506)
summaryLines(index) = FormattingHelpers.ReplaceWithCompareMode(0, summaryLines(index), StringTable5.GetResourceId(1259035), resultText)
Else
summaryLines(index) = FormattingHelpers.ReplaceWithCompareMode(0, summaryLines(index), StringTable5.GetResourceId(1259035), "")
End If
Case 6
layout.SectionStarted = 1
defsShown = 0
' headerDone is cleared at the start of every row, so each row gets its own page header, title,
' parameter line and column header, as well as after any page overflow.
For index = 1 To CInt(settings.NumJs)
headerDone = 0
' dataSet 0 reads groupDataA and dataSet 1 reads groupDataB. The two blocks otherwise run the same
' steps and differ only in their first-column label.
For dataSet = 0 To 1
firstGroup = 1
For groupIdx = 1 To 9
' firstGroup accumulates the sizes of the earlier blocks, so block groupIdx covers groups
' firstGroup to lastGroup. For example, with Grps(0) = 0, Grps(1) = 2 and Grps(2) = 3, block 1
' covers groups 1 to 2 and block 2 covers groups 3 to 5.
firstGroup = firstGroup + settings.Grps(groupIdx - 1)
' A block of size 0 writes nothing, but the next block's start still advances past it, because the
' advance reads Grps(groupIdx - 1) unconditionally.
If settings.Grps(groupIdx) > 0 Then
lastGroup = firstGroup + settings.Grps(groupIdx) - 1
If headerDone = 0 Then
AppGlobals.ProcessData.Increment = 8 + settings.NGroups + settings.ShowDefs * 12
ReportWriter.ApplyTabStops(rulers(1), layout)
layout.Ruler = rulers(1)
layout.PageTitle.Line2a = settings.RptTitle
savedLeft = AppGlobals.MarginLeft
savedTop = AppGlobals.MarginTop
AppGlobals.MarginLeft = 0
AppGlobals.MarginTop = 0
ReportWriter.WriteReport(layout)
AppGlobals.MarginTop = savedTop
AppGlobals.MarginLeft = savedLeft
ReportWriter.ApplyTabStops(rulers(1), layout)
ReportWriter.SetScrollDirections(layout, 1, 1)
ReportWriter.AppendTextAndReset(StringTable5.GetResourceId(1348695) & index, StringTable5.GetResourceId(1348778), 0, layout)
' The header line joins probs(4, index) with the used-parameter list. The parameters are separated
' by resource 318269, and the same separator is also placed after the probability.
lineText = StringTable5.GetResourceId(1348821) & FormattingHelpers.FormatNumeric(probs(4, index), AppGlobals.LabelsB(settings.DecimalRptProbs)) & StringTable5.GetResourceId(318269)
resultText = ""
For usedIdx = 1 To settings.NumUsed
parmName = Mid(yData(1).P.Parms, settings.Used(usedIdx), 1)
If parmName = StringTable5.GetResourceId(310747) Then parmName = StringTable5.GetResourceId(1046712)
If parmName = StringTable5.GetResourceId(320579) Then parmName = StringTable5.GetResourceId(1046717)
resultText = resultText & parmName & StringTable5.GetResourceId(1065817) & FormattingHelpers.FormatNumeric(simResults(index).X(settings.Used(usedIdx)), AppGlobals.LabelsB(settings.DecimalMeans))
If usedIdx < settings.NumUsed Then resultText = resultText & StringTable5.GetResourceId(318269)
Next usedIdx
lineText = lineText & resultText
ReportWriter.AppendText(lineText, 0, layout)
lineText = ""
ReportWriter.AppendText(StringTable5.GetResourceId(1348850) & settings.Test, 0, layout)
ReportWriter.SetScrollDirections(layout, 1, 1)
ReportWriter.WriteEmptyRow(layout)
' Eleven stops follow the count, each with its own flag. Steps 8 and 9 use sibling setters that
' take different stop counts.
ReportWriter.SetRulerTabsTen(rulers(3), 11, 0.5, 1, 1.6, 2.8, 3.6, 4.2, 4.4, 6, 6.8, 7.2, 7.8, 1, 0, 0, 1, 1, 1, 0, 1, 1, 1, 1)
ReportWriter.ApplyTabStops(rulers(3), layout)
ReportWriter.InvokeLateCall(StringTable5.GetResourceId(1348879), 0, "", 0, StringTable5.GetResourceId(1192012), 0, "", 0, StringTable5.GetResourceId(1192012), 0, StringTable5.GetResourceId(1263681), 0, StringTable5.GetResourceId(143647), 0, layout)
ReportWriter.InvokeLateCall(StringTable5.GetResourceId(1046852), 0, StringTable5.GetResourceId(47319), 0, StringTable5.GetResourceId(58953), 0, StringTable5.GetResourceId(1348890), 0, StringTable5.GetResourceId(70503), 0, StringTable5.GetResourceId(1260823), 0, StringTable5.GetResourceId(1171648), 0, layout)
ReportWriter.SetScrollDirections(layout, 0, 0)
headerDone = 1
End If
ReDim cells(16)
' A single-group block shows one group number and label; a wider block shows "first, separator,
' last" for both the number and the label.
If settings.Grps(groupIdx) = 1 Then
cells(2) = FormattingHelpers.FormatNumeric(firstGroup, AppGlobals.LabelsB(0))
cells(3) = groupDataA(firstGroup, index).Label
Else
cells(2) = FormattingHelpers.FormatNumeric(firstGroup, AppGlobals.LabelsB(0)) & StringTable5.GetResourceId(265974) & FormattingHelpers.FormatNumeric(lastGroup, AppGlobals.LabelsB(0))
cells(3) = groupDataA(firstGroup, index).Label & StringTable5.GetResourceId(265974) & groupDataA(lastGroup, index).Label
End If
' cells(4) shows the first group's size next to the total N(0), joined by resource 78944.
cells(4) = FormattingHelpers.FormatNumeric(simResults(index).N(firstGroup), AppGlobals.LabelsB(0)) & StringTable5.GetResourceId(78944) & FormattingHelpers.FormatNumeric(simResults(index).N(0), AppGlobals.LabelsB(0))
If dataSet = 0 Then
cells(1) = StringTable5.GetResourceId(1134835)
' The mean is read from firstGroup only, while the SD column averages SdT over every group in the
' block.
cells(5) = FormattingHelpers.FormatNumeric(groupDataA(firstGroup, index).Mean, AppGlobals.LabelsB(settings.DecimalMeans))
' For example, SdT values 2, 4 and 6 over a three-group block give 12 / 3 = 4. validCount is at
' least 1 here, because the block is only entered when Grps(groupIdx) > 0.
sdSum = 0
validCount = 0
For groupCol = firstGroup To lastGroup
validCount = validCount + 1
sdSum = sdSum + groupDataA(groupCol, index).SdT
Next groupCol
cells(6) = FormattingHelpers.FormatNumeric(sdSum / validCount, AppGlobals.LabelsB(settings.DecimalMeans))
cells(7) = groupDataA(firstGroup, index).Mdl2
Else
cells(1) = StringTable5.GetResourceId(1134840)
cells(5) = FormattingHelpers.FormatNumeric(groupDataB(firstGroup, index).Mean, AppGlobals.LabelsB(settings.DecimalMeans))
sdSum = 0
validCount = 0
For groupCol = firstGroup To lastGroup
validCount = validCount + 1
sdSum = sdSum + groupDataB(groupCol, index).SdT
Next groupCol
cells(6) = FormattingHelpers.FormatNumeric(sdSum / validCount, AppGlobals.LabelsB(settings.DecimalMeans))
cells(7) = groupDataB(firstGroup, index).Mdl2
End If
ReportWriter.InvokeLateCall(cells(1), 2, cells(2), 2, cells(3), 2, cells(4), 2, cells(5), 2, cells(6), 2, cells(7), 2, layout)
' When the block ends at the last group, a totals row follows. It uses slot 0 of the group data
' for Sm and SdT and leaves the number, label and size columns blank.
If lastGroup = settings.NGroups Then
ReDim cells(16)
If dataSet = 0 Then
cells(1) = StringTable5.GetResourceId(1134835)
cells(2) = StringTable5.GetResourceId(1260837)
cells(5) = StringTable5.GetResourceId(1348897) & FormattingHelpers.FormatNumeric(groupDataA(0, index).Sm, AppGlobals.LabelsB(settings.DecimalMeans))
cells(6) = FormattingHelpers.FormatNumeric(groupDataA(0, index).SdT, AppGlobals.LabelsB(settings.DecimalMeans))
Else
cells(1) = StringTable5.GetResourceId(1134840)
cells(2) = StringTable5.GetResourceId(1260837)
cells(5) = StringTable5.GetResourceId(1348897) & FormattingHelpers.FormatNumeric(groupDataB(0, index).Sm, AppGlobals.LabelsB(settings.DecimalMeans))
cells(6) = FormattingHelpers.FormatNumeric(groupDataB(0, index).SdT, AppGlobals.LabelsB(settings.DecimalMeans))
End If
ReportWriter.InvokeLateCall(cells(1), 2, cells(2), 2, cells(3), 2, cells(4), 2, cells(5), 2, cells(6), 2, cells(7), 2, layout)
End If
If AppGlobals.ProcessData.CursorPosition > AppGlobals.ProcessData.PageLimit Then
headerDone = 0
End If
End If
Next groupIdx
ReportWriter.WriteEmptyRow(layout)
Next dataSet
' In VB, comparison binds tighter than And, so this evaluates ShowDefs And (defsShown = 0), which
' is ShowDefs And -1. ShowDefs = 1 gives 1, which is true. defsShown then blocks the definitions
' after the first row.
If settings.ShowDefs And defsShown = 0 Then
layout.SectionStarted = 1
defsShown = 1
lineCount = 7
ReDim defLines(lineCount)
defLines(0) = StringTable5.GetResourceId(1348904)
defLines(1) = StringTable5.GetResourceId(1348971)
defLines(2) = StringTable5.GetResourceId(1349117)
defLines(3) = StringTable5.GetResourceId(1349291)
defLines(4) = StringTable5.GetResourceId(1349447)
defLines(5) = StringTable5.GetResourceId(1349583)
defLines(6) = StringTable5.GetResourceId(1349741)
defLines(7) = StringTable5.GetResourceId(1349899)
ChartHelpers.WrapTextLines(110, lineCount, defLines, layout)
ReportWriter.WriteEmptyRow(layout)
End If
Next index
Case 8
' Unlike the other steps, the margins stay zeroed for the whole matrix loop and are restored only
' after the last row.
savedLeft = AppGlobals.MarginLeft
savedTop = AppGlobals.MarginTop
AppGlobals.MarginLeft = 0
AppGlobals.MarginTop = 0
For index = 1 To CInt(settings.NumJs)
' Each row of the report prints a separate matrix via PrintMatrixPages, titled with the row
' number.
AppGlobals.ProcessData.Increment = 12 + settings.NGroups
MatrixOps.CreatePrintSettings(printSettings)
printSettings.Page = layout.PageTitle
printSettings.SectionTitle = StringTable5.GetResourceId(1358355) & index
printSettings.Footer1 = StringTable5.GetResourceId(1366217)
printSettings.Footer2 = StringTable5.GetResourceId(1366409)
printSettings.Footer3 = StringTable5.GetResourceId(1366625)
printSettings.Dbl = dblFlag
' Data columns 1 to 7 use the probability precision, and at most 7 columns print per page width.
' The fixed column holds the group means at the means precision.
For colIdx = 1 To 7
printSettings.ColFormat(colIdx) = AppGlobals.LabelsB(settings.DecimalRptProbs)
Next colIdx
printSettings.NumHeaders = 1
printSettings.BoldHeaders = -1
printSettings.UnderlineHeaders = -1
printSettings.MatFormat = 1
printSettings.CornerText1 = StringTable5.GetResourceId(1192012)
printSettings.NumRows = settings.NGroups
printSettings.NumColumns = settings.NGroups
printSettings.MaxRows = AppGlobals.ProcessData.PageLimit
printSettings.MaxColumns = 7
printSettings.FixedColumn = 1
printSettings.FixedColumnLabel1 = StringTable5.GetResourceId(80402)
printSettings.FixedColumnFormat = AppGlobals.LabelsB(settings.DecimalMeans)
ReportWriter.SetRulerTabsEight(rulers(3), 9, 0.5, 1.5, 2.3, 3.1, 3.9, 4.7, 5.5, 6.3, 7.1, 1, 1, 1, 1, 1, 1, 1, 1, 1)
printSettings.LabelRuler = rulers(3)
printSettings.DataRuler = rulers(3)
ReDim groupLabels(settings.NGroups)
' Column 1 holds each group's mean, and column j + 1 belongs to group j, so the matrix is NGroups
' by NGroups + 1 with row and column 0 unused.
ReDim matrix(settings.NGroups, settings.NGroups + 1)
For groupRow = 1 To settings.NGroups
' The diagonal cell (r, r + 1) is set to MinDoubleLimit, the same marker the mean and min/max code
' in steps 10 and 11 skip as no value.
matrix(groupRow, groupRow + 1) = AppGlobals.MinDoubleLimit
matrix(groupRow, 1) = groupDataB(groupRow, index).Mean
groupLabels(groupRow) = groupDataB(groupRow, index).Label
Next groupRow
For groupRow = 1 To settings.NGroups - 1
For groupCol = groupRow + 1 To settings.NGroups
If groupRow <> groupCol Then
' Cells above the diagonal hold the pair's power and cells below hold its alpha. For NGroups = 3
' and the pair (1, 2), power goes to matrix(1, 3) and alpha to matrix(2, 2).
matrix(groupRow, groupCol + 1) = simResults(index).H.PowerTrial(settings.TestType, groupRow, groupCol)
If matrix(groupRow, groupCol + 1) <> AppGlobals.MinDoubleLimit Then
' A nonzero Status negates the power value, so the printed sign carries that flag. Marker cells
' are left unsigned so that they still match MinDoubleLimit.
If simResults(index).H.Status(groupRow, groupCol) <> 0 Then
matrix(groupRow, groupCol + 1) = -matrix(groupRow, groupCol + 1)
End If
End If
matrix(groupCol, groupRow + 1) = simResults(index).H.AlphaTrial(settings.TestType, groupRow, groupCol)
End If
Next groupCol
Next groupRow
' groupLabels is passed for all three label arguments, so rows and columns share the same group
' labels.
MatrixOps.PrintMatrixPages(1, printSettings, matrix, groupLabels, groupLabels, groupLabels, layout)
Next index
AppGlobals.MarginTop = savedTop
AppGlobals.MarginLeft = savedLeft
Case 9
layout.SectionStarted = 1
' This step writes only the title and the column header. Its increment also reserves NGroups lines
' when ShowCI is 1, for example 8 + 5 + 12 + 5 = 30 with NGroups 5, ShowDefs 1 and ShowCI 1.
AppGlobals.ProcessData.Increment = 8 + settings.NGroups + settings.ShowDefs * 12 + settings.NGroups * settings.ShowCI
ReportWriter.ApplyTabStops(rulers(1), layout)
layout.Ruler = rulers(1)
layout.PageTitle.Line2a = settings.RptTitle
savedLeft = AppGlobals.MarginLeft
savedTop = AppGlobals.MarginTop
AppGlobals.MarginLeft = 0
AppGlobals.MarginTop = 0
ReportWriter.WriteReport(layout)
AppGlobals.MarginTop = savedTop
AppGlobals.MarginLeft = savedLeft
ReportWriter.ApplyTabStops(rulers(1), layout)
ReportWriter.SetScrollDirections(layout, 1, 1)
ReportWriter.AppendTextAndReset(StringTable5.GetResourceId(1366761) & settings.NGroups & StringTable5.GetResourceId(1347657), StringTable5.GetResourceId(1351106), 0, layout)
ReportWriter.AppendText(StringTable5.GetResourceId(1348850) & settings.Test, 0, layout)
ReportWriter.SetScrollDirections(layout, 0, 0)
ReportWriter.WriteEmptyRow(layout)
ReportWriter.SetRulerLayoutFull(rulers(2), 15, 0.5, 1.3, 1.8, 2.3, 2.8, 3.3, 3.8, 4.3, 4.8, 5.3, 5.8, 6.3, 6.8, 7.3, 7.8, 0, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1)
ReportWriter.ApplyTabStops(rulers(2), layout)
ReportWriter.SetScrollDirections(layout, 1, 1)
ReDim unitLabels(16)
For usedIdx = 1 To settings.NumUsed
' Used values 1 to 6 each take the character at that position of Parms, the same as Mid(Parms,
' Used, 1). Any other value leaves the slot empty before the same two character swaps are applied.
Select Case settings.Used(usedIdx)
Case 1
unitLabels(usedIdx) = Mid(yData(1).P.Parms, 1, 1)
Case 2
unitLabels(usedIdx) = Mid(yData(1).P.Parms, 2, 1)
Case 3
unitLabels(usedIdx) = Mid(yData(1).P.Parms, 3, 1)
Case 4
unitLabels(usedIdx) = Mid(yData(1).P.Parms, 4, 1)
Case 5
unitLabels(usedIdx) = Mid(yData(1).P.Parms, 5, 1)
Case 6
unitLabels(usedIdx) = Mid(yData(1).P.Parms, 6, 1)
End Select
If unitLabels(usedIdx) = StringTable5.GetResourceId(310747) Then unitLabels(usedIdx) = StringTable5.GetResourceId(1046712)
If unitLabels(usedIdx) = StringTable5.GetResourceId(320579) Then unitLabels(usedIdx) = StringTable5.GetResourceId(1046717)
Next usedIdx
ReportWriter.InvokeLateCall("", 0, "", 0, StringTable5.GetResourceId(1192012), 0, StringTable5.GetResourceId(1107922), 0, "", 0, "", 0, "", 0, "", 0, "", 0, "", 0, layout)
ReportWriter.InvokeLateCall("", 0, StringTable5.GetResourceId(1351151), 0, StringTable5.GetResourceId(1351160), 0, StringTable5.GetResourceId(1351160), 0, StringTable5.GetResourceId(1351171), 0, StringTable5.GetResourceId(1257716), 0, StringTable5.GetResourceId(1257716), 0, "", 0, "", 0, "", 0, layout)
ReportWriter.InvokeLateCall(StringTable5.GetResourceId(1347672), 0, StringTable5.GetResourceId(1359140), 0, StringTable5.GetResourceId(983861), 0, StringTable5.GetResourceId(983861), 0, StringTable5.GetResourceId(1359140), 0, StringTable5.GetResourceId(80402), 0, StringTable5.GetResourceId(290210), 0, StringTable5.GetResourceId(983778), 0, StringTable5.GetResourceId(983765), 0, "", 0, layout)
' The last header row passes fifteen columns and ends with unitLabels(1) to (6), so a seventh used
' parameter would not appear.
ReportWriter.InvokeLateCall(StringTable5.GetResourceId(1174864), 0, StringTable5.GetResourceId(326675), 0, StringTable5.GetResourceId(1189526), 0, StringTable5.GetResourceId(320582), 0, StringTable5.GetResourceId(326675), 0, StringTable5.GetResourceId(1257744), 0, StringTable5.GetResourceId(1257755), 0, StringTable5.GetResourceId(1351191), 0, StringTable5.GetResourceId(1351191), 0, unitLabels(1), 0, unitLabels(2), 0, unitLabels(3), 0, unitLabels(4), 0, unitLabels(5), 0, unitLabels(6), 0, layout)
ReportWriter.SetScrollDirections(layout, 0, 0)
Case 10
layout.SectionStarted = 1
headerDone = 0
For index = 1 To CInt(settings.NumJs)
If headerDone = 0 Then
AppGlobals.ProcessData.Increment = 12 + settings.NGroups + settings.ShowDefs * 12
ReportWriter.ApplyTabStops(rulers(1), layout)
layout.Ruler = rulers(1)
layout.PageTitle.Line2a = settings.RptTitle
savedLeft = AppGlobals.MarginLeft
savedTop = AppGlobals.MarginTop
AppGlobals.MarginLeft = 0
AppGlobals.MarginTop = 0
ReportWriter.WriteReport(layout)
AppGlobals.MarginTop = savedTop
AppGlobals.MarginLeft = savedLeft
ReportWriter.ApplyTabStops(rulers(1), layout)
ReportWriter.SetScrollDirections(layout, 1, 1)
ReportWriter.AppendTextAndReset(StringTable5.GetResourceId(1351202) & settings.NGroups & StringTable5.GetResourceId(1347657), StringTable5.GetResourceId(1351301), 0, layout)
ReportWriter.AppendText(StringTable5.GetResourceId(1348850) & settings.Test, 0, layout)
ReportWriter.SetScrollDirections(layout, 0, 0)
ReportWriter.SetRulerLayoutFull(rulers(2), 15, 0.5, 1.3, 1.75, 2.25, 2.75, 3.25, 3.75, 4.25, 4.75, 5.25, 5.75, 6.25, 6.75, 7.25, 7.75, 0, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1)
ReportWriter.ApplyTabStops(rulers(2), layout)
ReportWriter.SetScrollDirections(layout, 1, 1)
ReportWriter.InvokeLateCall("", 0, "", 0, "", 0, "", 0, "", 0, "", 0, "", 0, StringTable5.GetResourceId(1351354), 0, "", 0, "", 0, "", 0, "", 0, "", 0, "", 0, layout)
ReportWriter.InvokeLateCall("", 0, "", 0, "", 0, "", 0, "", 0, StringTable5.GetResourceId(1261369), 0, StringTable5.GetResourceId(1261369), 0, StringTable5.GetResourceId(1261369), 0, StringTable5.GetResourceId(1261369), 0, "", 0, "", 0, "", 0, "", 0, "", 0, layout)
ReportWriter.InvokeLateCall("", 0, StringTable5.GetResourceId(1351365), 0, StringTable5.GetResourceId(70503), 0, StringTable5.GetResourceId(70503), 0, "", 0, StringTable5.GetResourceId(1153628), 0, StringTable5.GetResourceId(1359151), 0, StringTable5.GetResourceId(1351400), 0, StringTable5.GetResourceId(1351415), 0, StringTable5.GetResourceId(1260837), 0, StringTable5.GetResourceId(1180457), 0, "", 0, "", 0, "", 0, layout)
ReportWriter.InvokeLateCall("", 0, StringTable5.GetResourceId(1359162), 0, StringTable5.GetResourceId(1351365), 0, StringTable5.GetResourceId(1351365), 0, "", 0, StringTable5.GetResourceId(1351439), 0, StringTable5.GetResourceId(1351439), 0, StringTable5.GetResourceId(1351439), 0, StringTable5.GetResourceId(1351439), 0, StringTable5.GetResourceId(1359151), 0, StringTable5.GetResourceId(1359151), 0, StringTable5.GetResourceId(70503), 0, StringTable5.GetResourceId(1351459), 0, StringTable5.GetResourceId(1351466), 0, layout)
ReportWriter.InvokeLateCall(StringTable5.GetResourceId(1347672), 0, StringTable5.GetResourceId(1359151), 0, StringTable5.GetResourceId(1351473), 0, StringTable5.GetResourceId(1351473), 0, StringTable5.GetResourceId(1261369), 0, StringTable5.GetResourceId(1351484), 0, StringTable5.GetResourceId(1351484), 0, StringTable5.GetResourceId(1351484), 0, StringTable5.GetResourceId(1351484), 0, StringTable5.GetResourceId(1359140), 0, StringTable5.GetResourceId(1359140), 0, StringTable5.GetResourceId(1359140), 0, StringTable5.GetResourceId(1359140), 0, StringTable5.GetResourceId(1359140), 0, layout)
ReportWriter.InvokeLateCall(StringTable5.GetResourceId(1174864), 0, StringTable5.GetResourceId(1359140), 0, StringTable5.GetResourceId(1351493), 0, StringTable5.GetResourceId(1351502), 0, StringTable5.GetResourceId(1351511), 0, StringTable5.GetResourceId(1351400), 0, StringTable5.GetResourceId(1351415), 0, StringTable5.GetResourceId(1153628), 0, StringTable5.GetResourceId(1359151), 0, StringTable5.GetResourceId(326675), 0, StringTable5.GetResourceId(326675), 0, StringTable5.GetResourceId(326675), 0, StringTable5.GetResourceId(326675), 0, StringTable5.GetResourceId(326675), 0, layout)
ReportWriter.SetScrollDirections(layout, 0, 0)
headerDone = 1
End If
ReDim cells(20)
cells(1) = FormattingHelpers.FormatNumeric(index, AppGlobals.LabelsB(0))
notSigCount = 0
sigCount = 0
resIdx = index
' Each unordered pair (r < c) is visited once, so NGroups = 4 gives 6 pairs. A Status of exactly 1
' counts as significant and any other value counts as not significant, and cells(2) prints the two
' counts as "not significant, separator, significant".
For groupRow = 1 To settings.NGroups - 1
For groupCol = groupRow + 1 To settings.NGroups
If simResults(resIdx).H.Status(groupRow, groupCol) = 1 Then
sigCount = sigCount + 1
Else
notSigCount = notSigCount + 1
End If
Next groupCol
Next groupRow
cells(2) = FormattingHelpers.FormatNumeric(notSigCount, AppGlobals.LabelsB(0)) & StringTable5.GetResourceId(78944) & FormattingHelpers.FormatNumeric(sigCount, AppGlobals.LabelsB(0))
resIdx = index
typeIdx = settings.TestType
' These two divide by Pairs(3) and print 0 when it is 0, as the later Pairs ratios do.
If simResults(resIdx).H.Sim.Pwr(typeIdx).Pairs(3) > 0 Then
cells(3) = FormattingHelpers.FormatNumeric(simResults(resIdx).H.Sim.Pwr(typeIdx).Cnt(0, 1) / simResults(resIdx).H.Sim.Pwr(typeIdx).Pairs(3), AppGlobals.LabelsB(2))
cells(4) = FormattingHelpers.FormatNumeric(simResults(resIdx).H.Sim.Pwr(typeIdx).Cnt(1, 0) / simResults(resIdx).H.Sim.Pwr(typeIdx).Pairs(3), AppGlobals.LabelsB(2))
Else
cells(3) = FormattingHelpers.FormatNumeric(0, AppGlobals.LabelsB(2))
cells(4) = FormattingHelpers.FormatNumeric(0, AppGlobals.LabelsB(2))
End If
' Cnt is a 2 by 2 tally: the first two totals sum over the first index and the next two over the
' second. For example, Cnt(0,0) = 80, Cnt(0,1) = 5, Cnt(1,0) = 3 and Cnt(1,1) = 12 give totals 85,
' 15, 17 and 83, out of 100.
nullTotal = simResults(resIdx).H.Sim.Pwr(typeIdx).Cnt(0, 0) + simResults(resIdx).H.Sim.Pwr(typeIdx).Cnt(0, 1)
altTotal = simResults(resIdx).H.Sim.Pwr(typeIdx).Cnt(1, 0) + simResults(resIdx).H.Sim.Pwr(typeIdx).Cnt(1, 1)
rejectTotal = simResults(resIdx).H.Sim.Pwr(typeIdx).Cnt(0, 1) + simResults(resIdx).H.Sim.Pwr(typeIdx).Cnt(1, 1)
acceptTotal = simResults(resIdx).H.Sim.Pwr(typeIdx).Cnt(0, 0) + simResults(resIdx).H.Sim.Pwr(typeIdx).Cnt(1, 0)
pairTotal = nullTotal + altTotal
If pairTotal > 0 Then
' With the example counts, cells(5) = (3 + 5) / 100 = 0.08, cells(6) = 5 / 85 ≈ 0.059, cells(7) =
' 3 / 15 = 0.2, cells(8) = 5 / 17 ≈ 0.294 and cells(9) = 3 / 83 ≈ 0.036. Any zero divisor prints
' 0.
ratio = (simResults(resIdx).H.Sim.Pwr(typeIdx).Cnt(1, 0) + simResults(resIdx).H.Sim.Pwr(typeIdx).Cnt(0, 1)) / pairTotal
Else
ratio = 0
End If
cells(5) = FormattingHelpers.FormatNumeric(ratio, AppGlobals.LabelsB(settings.DecimalRptProbs))
If nullTotal > 0 Then
ratio = simResults(resIdx).H.Sim.Pwr(typeIdx).Cnt(0, 1) / nullTotal
Else
ratio = 0
End If
cells(6) = FormattingHelpers.FormatNumeric(ratio, AppGlobals.LabelsB(settings.DecimalRptProbs))
If altTotal > 0 Then
ratio = simResults(resIdx).H.Sim.Pwr(typeIdx).Cnt(1, 0) / altTotal
Else
ratio = 0
End If
cells(7) = FormattingHelpers.FormatNumeric(ratio, AppGlobals.LabelsB(settings.DecimalRptProbs))
If rejectTotal > 0 Then
ratio = simResults(resIdx).H.Sim.Pwr(typeIdx).Cnt(0, 1) / rejectTotal
Else
ratio = 0
End If
cells(8) = FormattingHelpers.FormatNumeric(ratio, AppGlobals.LabelsB(settings.DecimalRptProbs))
If acceptTotal > 0 Then
ratio = simResults(resIdx).H.Sim.Pwr(typeIdx).Cnt(1, 0) / acceptTotal
Else
ratio = 0
End If
cells(9) = FormattingHelpers.FormatNumeric(ratio, AppGlobals.LabelsB(settings.DecimalRptProbs))
' cells(11) takes Pairs(0) and cells(10) takes Pairs(1), so the printed order is the reverse of
' the index order.
If simResults(resIdx).H.Sim.Pwr(typeIdx).Pairs(3) > 0 Then
ratio = simResults(resIdx).H.Sim.Pwr(typeIdx).Pairs(0) / simResults(resIdx).H.Sim.Pwr(typeIdx).Pairs(3)
cells(11) = FormattingHelpers.FormatNumeric(ratio, AppGlobals.LabelsB(settings.DecimalRptProbs))
ratio = simResults(resIdx).H.Sim.Pwr(typeIdx).Pairs(1) / simResults(resIdx).H.Sim.Pwr(typeIdx).Pairs(3)
cells(10) = FormattingHelpers.FormatNumeric(ratio, AppGlobals.LabelsB(settings.DecimalRptProbs))
Else
ratio = 0
cells(11) = FormattingHelpers.FormatNumeric(ratio, AppGlobals.LabelsB(settings.DecimalRptProbs))
cells(10) = FormattingHelpers.FormatNumeric(ratio, AppGlobals.LabelsB(settings.DecimalRptProbs))
End If
resIdx = index
validCount = 0
meanValue = 0
' The starting bounds -1 and 2 are replaced by the first value between 0 and 1. Entries equal to
' MinDoubleLimit are skipped. For example, 0.4, 0.9 and a marker give mean 0.65, min 0.4 and max
' 0.9.
maxValue = -1
minValue = 2
For groupRow = 1 To settings.NGroups - 1
For groupCol = groupRow + 1 To settings.NGroups
ratio = simResults(resIdx).H.PowerTrial(settings.TestType, groupRow, groupCol)
If ratio <> AppGlobals.MinDoubleLimit Then
validCount = validCount + 1
meanValue = meanValue + ratio
If ratio > maxValue Then maxValue = ratio
If ratio < minValue Then minValue = ratio
End If
Next groupCol
Next groupRow
' When every pair is a marker, the mean, min and max are all set to MinDoubleLimit rather than
' left at 0, -1 and 2.
If validCount >= 1 Then
meanValue = meanValue / validCount
Else
meanValue = AppGlobals.MinDoubleLimit
maxValue = AppGlobals.MinDoubleLimit
minValue = AppGlobals.MinDoubleLimit
End If
cells(12) = FormattingHelpers.FormatNumeric(meanValue, AppGlobals.LabelsB(settings.DecimalRptProbs))
cells(13) = FormattingHelpers.FormatNumeric(minValue, AppGlobals.LabelsB(settings.DecimalRptProbs))
cells(14) = FormattingHelpers.FormatNumeric(maxValue, AppGlobals.LabelsB(settings.DecimalRptProbs))
ReportWriter.InvokeLateCall(cells(1), 2, cells(2), 2, cells(3), 2, cells(4), 2, cells(5), 2, cells(6), 2, cells(7), 2, cells(8), 2, cells(9), 2, cells(10), 2, cells(11), 2, cells(12), 2, cells(13), 2, cells(14), 2, layout)
If AppGlobals.ProcessData.CursorPosition > AppGlobals.ProcessData.PageLimit Then
headerDone = 0
End If
Next index
WriteReportStep(-1, index, probs, betaHolds, summaryLines, settings, simResults, xData, yData, groupDataA, groupDataB, rulers, cells, layout)
ReportWriter.WriteEmptyRow(layout)
If settings.ShowDefs <> 0 Then
layout.SectionStarted = 1
' Sixteen definition lines (0 to 15) are written after the footnote, once per call, not once per
' row.
lineCount = 15
ReDim defLines(lineCount)
defLines(0) = StringTable5.GetResourceId(1351524)
defLines(1) = StringTable5.GetResourceId(1366814)
defLines(2) = StringTable5.GetResourceId(1366907)
defLines(3) = StringTable5.GetResourceId(1367103)
defLines(4) = StringTable5.GetResourceId(1352054)
defLines(5) = StringTable5.GetResourceId(1352149)
defLines(6) = StringTable5.GetResourceId(1367222)
defLines(7) = StringTable5.GetResourceId(1367410)
defLines(8) = StringTable5.GetResourceId(1367517)
defLines(9) = StringTable5.GetResourceId(1367715)
defLines(10) = StringTable5.GetResourceId(1367923)
defLines(11) = StringTable5.GetResourceId(1368067)
defLines(12) = StringTable5.GetResourceId(1353043)
defLines(13) = StringTable5.GetResourceId(1360523)
defLines(14) = StringTable5.GetResourceId(1360665)
defLines(15) = StringTable5.GetResourceId(1360805)
ChartHelpers.WrapTextLines(110, lineCount, defLines, layout)
ReportWriter.WriteEmptyRow(layout)
End If
Case 11
layout.SectionStarted = 1
headerDone = 0
For index = 1 To CInt(settings.NumJs)
If headerDone = 0 Then
AppGlobals.ProcessData.Increment = 12 + settings.NGroups + settings.ShowDefs * 12
ReportWriter.ApplyTabStops(rulers(1), layout)
layout.Ruler = rulers(1)
layout.PageTitle.Line2a = settings.RptTitle
savedLeft = AppGlobals.MarginLeft
savedTop = AppGlobals.MarginTop
AppGlobals.MarginLeft = 0
AppGlobals.MarginTop = 0
ReportWriter.WriteReport(layout)
AppGlobals.MarginTop = savedTop
AppGlobals.MarginLeft = savedLeft
ReportWriter.ApplyTabStops(rulers(1), layout)
ReportWriter.SetScrollDirections(layout, 1, 1)
ReportWriter.AppendTextAndReset(StringTable5.GetResourceId(1353437) & settings.NGroups & StringTable5.GetResourceId(1347657), StringTable5.GetResourceId(1353536), 0, layout)
ReportWriter.AppendText(StringTable5.GetResourceId(1348850) & settings.Test, 0, layout)
ReportWriter.SetScrollDirections(layout, 0, 0)
ReportWriter.SetRulerLayoutWide(rulers(2), 14, 0.5, 1.3, 1.8, 2.3, 2.8, 3.4, 4, 4.6, 5.2, 5.7, 6.2, 6.7, 7.2, 7.7, 0, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1)
ReportWriter.ApplyTabStops(rulers(2), layout)
ReportWriter.SetScrollDirections(layout, 1, 1)
ReportWriter.InvokeLateCall("", 0, "", 0, "", 0, "", 0, StringTable5.GetResourceId(1261369), 0, "", 0, "", 0, "", 0, "", 0, layout)
ReportWriter.InvokeLateCall("", 0, "", 0, "", 0, "", 0, StringTable5.GetResourceId(1353589), 0, "", 0, "", 0, "", 0, "", 0, layout)
ReportWriter.InvokeLateCall("", 0, "", 0, StringTable5.GetResourceId(70503), 0, "", 0, StringTable5.GetResourceId(1353604), 0, "", 0, "", 0, "", 0, "", 0, layout)
ReportWriter.InvokeLateCall("", 0, StringTable5.GetResourceId(1351365), 0, StringTable5.GetResourceId(1351365), 0, StringTable5.GetResourceId(1261369), 0, StringTable5.GetResourceId(1351511), 0, "", 0, StringTable5.GetResourceId(70503), 0, StringTable5.GetResourceId(1351459), 0, StringTable5.GetResourceId(1351466), 0, layout)
ReportWriter.InvokeLateCall(StringTable5.GetResourceId(1347672), 0, StringTable5.GetResourceId(1153628), 0, StringTable5.GetResourceId(1353604), 0, StringTable5.GetResourceId(1353604), 0, StringTable5.GetResourceId(1353617), 0, StringTable5.GetResourceId(983765), 0, StringTable5.GetResourceId(1359140), 0, StringTable5.GetResourceId(1359140), 0, StringTable5.GetResourceId(1359140), 0, layout)
ReportWriter.InvokeLateCall(StringTable5.GetResourceId(1174864), 0, StringTable5.GetResourceId(1359140), 0, StringTable5.GetResourceId(1351511), 0, StringTable5.GetResourceId(1351511), 0, StringTable5.GetResourceId(1347954), 0, StringTable5.GetResourceId(1347954), 0, StringTable5.GetResourceId(1104439), 0, StringTable5.GetResourceId(1104439), 0, StringTable5.GetResourceId(1104439), 0, layout)
ReportWriter.SetScrollDirections(layout, 0, 0)
headerDone = 1
End If
ReDim cells(20)
cells(1) = FormattingHelpers.FormatNumeric(index, AppGlobals.LabelsB(0))
notSigCount = 0
sigCount = 0
' This loop counts every unordered pair, with no Status test, so cells(2) is NGroups × (NGroups -
' 1) / 2. For example, NGroups = 5 gives 10. sigCount stays 0.
For groupRow = 1 To settings.NGroups - 1
For groupCol = groupRow + 1 To settings.NGroups
notSigCount = notSigCount + 1
Next groupCol
Next groupRow
cells(2) = FormattingHelpers.FormatNumeric(notSigCount, AppGlobals.LabelsB(0))
resIdx = index
typeIdx = settings.TestType
' The numerator is Cnt(1,1) + Cnt(0,1), the second-index-1 column. Example: 12 + 5 = 17 over 100
' total counts gives 0.17 in the next cell. A zero divisor prints 0.
pairTotal = simResults(resIdx).H.Sim.Al(typeIdx).Cnt(0, 0) + simResults(resIdx).H.Sim.Al(typeIdx).Cnt(0, 1) + simResults(resIdx).H.Sim.Al(typeIdx).Cnt(1, 0) + simResults(resIdx).H.Sim.Al(typeIdx).Cnt(1, 1)
' cells(3) divides by Pairs(3), while cells(4) divides the same numerator by the sum of all four
' counts. The two values differ whenever Pairs(3) differs from that sum.
cells(3) = FormattingHelpers.FormatNumeric(If(simResults(resIdx).H.Sim.Al(typeIdx).Pairs(3) > 0, (simResults(resIdx).H.Sim.Al(typeIdx).Cnt(1, 1) + simResults(resIdx).H.Sim.Al(typeIdx).Cnt(0, 1)) / simResults(resIdx).H.Sim.Al(typeIdx).Pairs(3), 0), AppGlobals.LabelsB(settings.DecimalRptProbs))
cells(4) = FormattingHelpers.FormatNumeric(If(pairTotal > 0, (simResults(resIdx).H.Sim.Al(typeIdx).Cnt(1, 1) + simResults(resIdx).H.Sim.Al(typeIdx).Cnt(0, 1)) / pairTotal, 0), AppGlobals.LabelsB(settings.DecimalRptProbs))
' cells(5) is the AlphaTrial entry at (0, 0) for the chosen test type, and cells(6) is the row's
' own Alpha value.
cells(5) = FormattingHelpers.FormatNumeric(simResults(index).H.AlphaTrial(settings.TestType, 0, 0), AppGlobals.LabelsB(settings.DecimalRptProbs))
cells(6) = FormattingHelpers.FormatNumeric(simResults(index).Alpha, AppGlobals.LabelsB(settings.DecimalRptProbs))
resIdx = index
validCount = 0
meanValue = 0
maxValue = -1
minValue = 2
For groupRow = 1 To settings.NGroups - 1
For groupCol = groupRow + 1 To settings.NGroups
' The mean, min and max use the same sentinel-skipping scan as step 10, applied to AlphaTrial
' instead of PowerTrial.
ratio = simResults(resIdx).H.AlphaTrial(settings.TestType, groupRow, groupCol)
If ratio <> AppGlobals.MinDoubleLimit Then
validCount = validCount + 1
meanValue = meanValue + ratio
If ratio > maxValue Then maxValue = ratio
If ratio < minValue Then minValue = ratio
End If
Next groupCol
Next groupRow
If validCount >= 1 Then
meanValue = meanValue / validCount
Else
meanValue = AppGlobals.MinDoubleLimit
maxValue = AppGlobals.MinDoubleLimit
minValue = AppGlobals.MinDoubleLimit
End If
cells(7) = FormattingHelpers.FormatNumeric(meanValue, AppGlobals.LabelsB(settings.DecimalRptProbs))
cells(8) = FormattingHelpers.FormatNumeric(minValue, AppGlobals.LabelsB(settings.DecimalRptProbs))
cells(9) = FormattingHelpers.FormatNumeric(maxValue, AppGlobals.LabelsB(settings.DecimalRptProbs))
ReportWriter.InvokeLateCall(cells(1), 2, cells(2), 2, cells(3), 2, cells(4), 2, cells(5), 2, cells(6), 2, cells(7), 2, cells(8), 2, cells(9), 2, layout)
If AppGlobals.ProcessData.CursorPosition > AppGlobals.ProcessData.PageLimit Then
headerDone = 0
End If
Next index
WriteReportStep(-1, index, probs, betaHolds, summaryLines, settings, simResults, xData, yData, groupDataA, groupDataB, rulers, cells, layout)
ReportWriter.WriteEmptyRow(layout)
If settings.ShowDefs <> 0 Then
layout.SectionStarted = 1
' Fourteen definition lines (0 to 13) are written. Several of them share resource ids with step
' 10's block, and the others differ.
lineCount = 13
ReDim defLines(lineCount)
defLines(0) = StringTable5.GetResourceId(1353626)
defLines(1) = StringTable5.GetResourceId(1366814)
defLines(2) = StringTable5.GetResourceId(1366907)
defLines(3) = StringTable5.GetResourceId(1368182)
defLines(4) = StringTable5.GetResourceId(1352054)
defLines(5) = StringTable5.GetResourceId(1352149)
defLines(6) = StringTable5.GetResourceId(1360945)
defLines(7) = StringTable5.GetResourceId(1353948)
defLines(8) = StringTable5.GetResourceId(1361159)
defLines(9) = StringTable5.GetResourceId(1354296)
defLines(10) = StringTable5.GetResourceId(1361337)
defLines(11) = StringTable5.GetResourceId(1361483)
defLines(12) = StringTable5.GetResourceId(1361625)
defLines(13) = StringTable5.GetResourceId(1361765)
ChartHelpers.WrapTextLines(110, lineCount, defLines, layout)
ReportWriter.WriteEmptyRow(layout)
End If
End Select
End Sub
End Module
End Namespace
