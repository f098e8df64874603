Option Strict Off
Option Explicit On

Namespace Charting
''' <summary>
''' Declares no fields; everything it reads or writes comes through the parameters, AppGlobals,
''' StringTable5 and the writer helpers.
''' </summary>
Module SimulationReporter

    ''' <summary>
    ''' Every array parameter is indexed by simulation number 1..sim.NumJs, and results and
    ''' betaHolds also hold per-test trial values. The routine reassigns simIndex and cells, and
    ''' both are ByRef, so the caller sees the loop's final index (one past sim.NumJs after a
    ''' completed For) and the last row buffer. Stage 5 reads simIndex and cells exactly as the
    ''' caller left them.
    ''' </summary>
    Sub ExecuteReportStage(ByRef stage As Integer, ByRef simIndex As Integer, ByRef groupStats(,) As Double, ByRef betaHolds() As SimulationMethods.BetaHold1Typeb, ByRef summaryLines() As String, ByRef sim As SampleSizeTypes.Pass1WaySimType, ByRef results() As SimulationMethods.PASSM1SimTypeb, ByRef masterData() As SimulationMethods.SimDataType, ByRef simData() As SimulationMethods.SimDataType, ByRef masterGroups(,) As SimulationMethods.SimDataType, ByRef estGroups(,) As SimulationMethods.SimDataType, ByRef rulers() As PassStructures.RulerType, ByRef cells() As Object, ByRef layout As PassStructures.PlotLayout)
        '******************************************************************
        '   /* Write Single Way reports */
        '******************************************************************

        Dim altPower As Double, basePower As Double, sampleCount As Double, doubleSpacing As Integer, otherCount As Integer, groupStart As Integer, groupEnd As Integer, pairIdx As Integer, setIdx As Integer, passIdx As Integer, colIdx As Integer, defsShown As Integer, testIdx As Integer, cellIdx As Integer, usedIdx As Integer
        ' printSettings and matrix are used only by stage 8; rowLabels holds the group labels that
        ' stage prints on both axes.
        Dim maxValue As Double, minValue As Double, rowLabels() As String, printSettings As MatrixOps.MatPrintType
        ' headerDone is the reprint flag shared by the tabular stages: 0 means the next row must
        ' be preceded by a fresh page header.
        Dim totalCount As Double, col1Count As Double, row0Count As Double, lineCount As Integer, row1Count As Double, col0Count As Double, listMode As Integer, subHeaders() As Object, testHeaders() As Object, ratio As Double, lineText As String, parmName As String, defLines() As String, sdSum As Double, savedTop As Integer, savedLeft As Integer, average As Double, headerDone As Integer, headerLine As String, matchCount As Integer, matrix(,) As Double
        ' powerIdx, pwrIdx and alphaIdx are always set equal to simIndex before use, so each names
        ' the current simulation's entry in results.
        Dim powerIdx As Integer, pwrIdx As Integer, testType As Integer, alphaIdx As Integer
        ' Stage values 1 and 7 write nothing, and any value not listed falls through without
        ' output.
        Select Case stage
            Case -2
                ' The reference note is written only when sim.ShowRef is exactly 1.
                If sim.ShowRef = 1 Then
                    ' SectionStarted is set to 1 before each block of prose or table output
                    ' begins.
                    layout.SectionStarted = 1
                    ' lineCount is the last index, not a count: 5 means entries 0..5, six lines in
                    ' all, are handed to the wrapper.
                    lineCount = 5
                    ReDim defLines(lineCount)
                    defLines(0) = "Used subscripts: "
                    defLines(1) = "The simulation results from both studies were combined for these analyses."
                    defLines(2) = "For averaged variables, the Master subjects were averaged first, followed by the N subjects."
                    defLines(3) = "The N groups were averaged together for the Master/N analyses."
                    defLines(4) = "The N subjects were averaged together for each N/N analysis."
                    defLines(5) = "All simulations were on Gaussian data."
                    ' WrapTextLines gets a width of 110 and the same last index, so it lays out
                    ' entries 0 through lineCount.
                    ChartHelpers.WrapTextLines(110, lineCount, defLines, layout)
                End If
            Case -1
                ' sim is ByRef, so setting TimeShown to 1 stops every later stage -1 call in the
                ' same run from repeating this note.
                If sim.TimeShown = 0 Then
                    ' The note takes N and the per-simulation count from masterData(1), the first
                    ' entry, separated by a tab, followed by sim.Tm2 as the group count.
                    ReportWriter.AppendText("Note: N = " & masterData(1).NMaster & Chr(9) & " # per sim = " & masterData(1).NCnt & "            N Grps = " & sim.Tm2, 2, layout)
                    sim.TimeShown = 1
                End If
            Case 0
                '******************************************************************
                '   /* Write Defs */
                '******************************************************************
                layout.SectionStarted = 1
                ' Fifteen entries (0..14) are passed to the wrapper; the last two are assigned
                ' only when sim.ShowCI holds a nonzero value.
                lineCount = 14
                ReDim defLines(lineCount)
                defLines(0) = StringTable5.GetResourceId(1345423)
                defLines(1) = StringTable5.GetResourceId(1355948)
                defLines(2) = StringTable5.GetResourceId(1356106)
                defLines(3) = "      mean sub  =  mean of the N subject means for each variable based on the true group mean."
                defLines(4) = "      Sd C                     =  Estimated overall standard deviation for all N subjects within each group."
                defLines(5) = "      Sd 'T'                     =  Estimated within group standard deviation based on true group means."
                defLines(6) = "      Mean                                    =  Mean of N estimated means for that variable based on the true group mean."
                defLines(7) = "      Sd                                 =  Standard deviation of N estimated means for that variable based on the true group mean."
                defLines(8) = "Mdl2 = Model M2 = Estimate maximum possible Type II Error (based on estimated alphas)"
                defLines(9) = "                for that variable and for that test at this N based on the N estimated variances."
                defLines(10) = "CSd = Combined Pooled estimate of the Standard deviation"
                defLines(11) = "Sd sub = n = sample size estimated standard deviation to hold beta constant - means held constant"
                defLines(12) = "SdS = Variance Exponents:"
                ' Option Strict is off, so a numeric ShowCI counts as true whenever it is nonzero.
                If sim.ShowCI Then
                    defLines(13) = "      Sd C                     = N based.  (Incorrect for computing Type II error)"
                    defLines(14) = "Power ... subscript = power or alpha for that subscript"
                End If

                ChartHelpers.WrapTextLines(110, lineCount, defLines, layout)

            Case 2
                ' The master note block is written only while sim.NotesShown is 0; this stage
                ' itself leaves that flag unchanged.
                If sim.NotesShown = 0 Then
                    ' Scroll directions are set to 1,1 around the label and then back to 0,0, the
                    ' same bracketing used around every header in this routine.
                    ReportWriter.SetScrollDirections(layout, 1, 1)
                    ReportWriter.AppendText("Master: ", 0, layout)
                    ReportWriter.SetScrollDirections(layout, 0, 0)

                    ReportWriter.AppendText("Note: N = " & masterData(1).NMaster & Chr(9) & " # per sim = " & masterData(1).NCnt & "            N Grps = " & sim.Tm2, 2, layout)

                    ' The cap message needs a nonzero NMaster below twice N: with N = 30, an
                    ' NMaster of 50 prints it (50 < 60), while 60 or 0 does not.
                    If masterData(1).NMaster < 2 * masterData(1).N And masterData(1).NMaster <> 0 Then ReportWriter.AppendText("N Sims capped at Master because master is less than twice that of the final total N.", 0, layout)
                    ReportWriter.WriteEmptyRow(layout)
                End If
            Case 3
                ' Stage 3 tabulates, for each simulation, the beta-hold power trials of every
                ' active test, in two column sets.
                layout.SectionStarted = 1
                '******** Acutal Group Data*********
                headerDone = 0
                For simIndex = 1 To CInt(sim.NumJs)
                    If headerDone = 0 Then
                        ReportWriter.ApplyTabStops(rulers(1), layout)
                        layout.Ruler = rulers(1)
                        layout.PageTitle.Line2a = sim.RptTitle
                        ' The progress increment grows with the group count plus twelve when
                        ' ShowDefs is set; with ShowDefs 0 and 4 groups it is 12.
                        AppGlobals.ProcessData.Increment = 8 + sim.NGroups + sim.ShowDefs * 12
                        ' The margins are zeroed only while WriteReport runs and are restored
                        ' right after, so the rest of the output keeps the caller's margins.
                        savedLeft = AppGlobals.MarginLeft
                        savedTop = AppGlobals.MarginTop
                        AppGlobals.MarginLeft = 0
                        AppGlobals.MarginTop = 0
                        ReportWriter.WriteReport(layout)
                        AppGlobals.MarginTop = savedTop
                        AppGlobals.MarginLeft = savedLeft

                        ReportWriter.ApplyTabStops(rulers(1), layout)
                        ReportWriter.SetScrollDirections(layout, 1, 1)
                        ' k is reported as one less than sim.NGroups.
                        ReportWriter.AppendTextAndReset("Group Data (k=" + CStr(sim.NGroups - 1) + StringTable5.GetResourceId(1357263), StringTable5.GetResourceId(1260610), 0, layout)
                        ReportWriter.WriteEmptyRow(layout)
                        ' Thirteen tab positions are followed by thirteen flags; only the first
                        ' stop has flag 0.
                        ReportWriter.SetRulerLayout(rulers(2), 13, 0.5, 1.4, 2.1, 2.8, 3.5, 4.2, 4.9, 5.6, 6.3, 7, 7.3, 7.7, 7.8, 0, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1)

                        ReportWriter.ApplyTabStops(rulers(2), layout)
                        ' cells, subHeaders and testHeaders are rebuilt with slots 0..20, and
                        ' filling starts at slot 1, so slot 0 stays empty.
                        ReDim cells(20)
                        ReDim subHeaders(20)
                        ReDim testHeaders(20)
                        cellIdx = 0
                        ' Each active test takes one header slot here, and the second loop below
                        ' gives it a second slot, so the two power columns per test share names.
                        ' With tests 0 and 2 active, slots 1-2 come from the first loop and slots
                        ' 3-4 repeat them.
                        For testIdx = 0 To sim.NumTests - 1
                            If sim.TestActive(testIdx) Then
                                cellIdx = cellIdx + 1
                                cells(cellIdx) = sim.TestName2(testIdx)
                                testHeaders(cellIdx) = sim.TestName1(testIdx)
                                subHeaders(cellIdx) = StringTable5.GetResourceId(326675)
                            End If
                        Next testIdx
                        For testIdx = 0 To sim.NumTests - 1
                            If sim.TestActive(testIdx) Then
                                cellIdx = cellIdx + 1
                                cells(cellIdx) = sim.TestName2(testIdx)
                                testHeaders(cellIdx) = sim.TestName1(testIdx)
                                subHeaders(cellIdx) = StringTable5.GetResourceId(326675)

                            End If
                        Next testIdx

                        ' Only header slots 1 through 6 are printed, so any active-test names
                        ' beyond six columns are left off the header.
                        ReportWriter.InvokeLateCall("", 0, "", 0, "", 0, testHeaders(1), 0, testHeaders(2), 0, testHeaders(3), 0, testHeaders(4), 0, testHeaders(5), 0, testHeaders(6), 0, layout)
                        ReportWriter.InvokeLateCall("", 0, "Type I Error for Tests", 0, "", 0, cells(1), 0, cells(2), 0, cells(3), 0, cells(4), 0, cells(5), 0, cells(6), 0, layout)


                        ' These two rows label the fixed columns (group number, N used, mean of
                        ' means, degrees of freedom) above the test columns.
                        ReportWriter.InvokeLateCall(StringTable5.GetResourceId(1347672), 0, "mean sub", 0, "Ng sub", 0, StringTable5.GetResourceId(1357298), 0, StringTable5.GetResourceId(1357298), 0, StringTable5.GetResourceId(1357315), 0, StringTable5.GetResourceId(1357315), 0, "", 0, "", 0, layout)
                        ReportWriter.InvokeLateCall("Grp#, N Used", 0, "of Means", 0, "= N-1", 0, StringTable5.GetResourceId(326675), 0, StringTable5.GetResourceId(326675), 0, StringTable5.GetResourceId(326675), 0, StringTable5.GetResourceId(326675), 0, "", 0, "", 0, layout)
                        ReportWriter.SetScrollDirections(layout, 0, 0)
                        headerDone = 1

                    End If
                    ' A fresh cells array per row keeps values from the previous simulation out of
                    ' unused slots.
                    ReDim cells(20)
                    cells(1) = simIndex
                    ' N(0) of the results entry is printed as the group's N used.
                    cells(2) = FormattingHelpers.FormatNumeric(results(simIndex).N(0), AppGlobals.LabelsB(0))
                    ' Row 4 of groupStats is the per-simulation value shown in the third column.
                    cells(3) = FormattingHelpers.FormatNumeric(groupStats(4, simIndex), AppGlobals.LabelsB(sim.DecimalRptProbs))

                    ' Starting the counter at 4 puts the first test value in slot 5, leaving slot
                    ' 4 empty; the print call skips slot 4.
                    cellIdx = 4
                    For testIdx = 0 To sim.NumTests - 1
                        If sim.TestActive(testIdx) Then
                            cellIdx = cellIdx + 1
                            ' The first pass writes PowerTrial with last index 1 and the second
                            ' pass index 0. With tests 0 and 2 active, slots 5-6 hold index 1 and
                            ' slots 7-8 hold index 0.
                            cells(cellIdx) = FormattingHelpers.FormatNumeric(betaHolds(simIndex).Hold.PowerTrial(testIdx, 0, 1), AppGlobals.LabelsB(sim.DecimalRptProbs))
                        End If
                    Next testIdx

                    For testIdx = 0 To sim.NumTests - 1
                        If sim.TestActive(testIdx) Then
                            cellIdx = cellIdx + 1
                            cells(cellIdx) = FormattingHelpers.FormatNumeric(betaHolds(simIndex).Hold.PowerTrial(testIdx, 0, 0), AppGlobals.LabelsB(sim.DecimalRptProbs))
                        End If
                    Next testIdx

                    ' Slots 1-3 and 5-14 are printed, each with alignment code 2; slots not filled
                    ' by the loops print empty.
                    ReportWriter.InvokeLateCall(cells(1), 2, cells(2), 2, cells(3), 2, cells(5), 2, cells(6), 2, cells(7), 2, cells(8), 2, cells(9), 2, cells(10), 2, cells(11), 2, cells(12), 2, cells(13), 2, cells(14), 2, layout)

                    ' Once the cursor passes the page limit, the header is written again before
                    ' the next simulation's row.
                    If AppGlobals.ProcessData.CursorPosition > AppGlobals.ProcessData.PageLimit Then headerDone = 0
                Next simIndex
                ' The recursive stage -1 call adds the N note only if no earlier stage has printed
                ' it.
                ExecuteReportStage(-1, simIndex, groupStats, betaHolds, summaryLines, sim, results, masterData, simData, masterGroups, estGroups, rulers, cells, layout)
                ReportWriter.WriteEmptyRow(layout)
            ' Stage 4 has the same layout as stage 3, but with one column per active test holding
            ' the beta-hold alpha trial.
            Case 4
                layout.SectionStarted = 1
                headerDone = 0
                For simIndex = 1 To CInt(sim.NumJs)
                    If headerDone = 0 Then
                        ReportWriter.ApplyTabStops(rulers(1), layout)
                        layout.Ruler = rulers(1)
                        layout.PageTitle.Line2a = sim.RptTitle
                        AppGlobals.ProcessData.Increment = 8 + sim.NGroups + sim.ShowDefs * 12

                        savedLeft = AppGlobals.MarginLeft
                        savedTop = AppGlobals.MarginTop
                        AppGlobals.MarginLeft = 0
                        AppGlobals.MarginTop = 0
                        ReportWriter.WriteReport(layout)
                        AppGlobals.MarginTop = savedTop
                        AppGlobals.MarginLeft = savedLeft
                        ReportWriter.ApplyTabStops(rulers(1), layout)
                        ReportWriter.SetScrollDirections(layout, 1, 1)
                        ' The title again reports k as NGroups - 1 between two resource strings.
                        ReportWriter.AppendTextAndReset(StringTable5.GetResourceId(1357332) + CStr(sim.NGroups - 1) + StringTable5.GetResourceId(1357263), StringTable5.GetResourceId(1347887), 0, layout)
                        ReportWriter.WriteEmptyRow(layout)
                        ' This ruler is spaced 0.6 apart from the third stop on, unlike stage 3's
                        ' 0.7 spacing.
                        ReportWriter.SetRulerLayout(rulers(2), 13, 0.5, 1.4, 2, 2.6, 3.2, 3.8, 4.4, 5, 5.6, 6.2, 6.8, 7.7, 7.8, 0, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1)

                        ReportWriter.ApplyTabStops(rulers(2), layout)
                        ReDim cells(20)
                        ReDim subHeaders(20)
                        ReDim testHeaders(20)
                        cellIdx = 0
                        ' Only one loop runs here, so each active test gets a single column, and
                        ' only the first five are named in the header rows.
                        For testIdx = 0 To sim.NumTests - 1
                            If sim.TestActive(testIdx) Then
                                cellIdx = cellIdx + 1
                                cells(cellIdx) = sim.TestName2(testIdx)
                                testHeaders(cellIdx) = sim.TestName1(testIdx)
                                subHeaders(cellIdx) = StringTable5.GetResourceId(1347954)
                            End If
                        Next testIdx
                        ReportWriter.InvokeLateCall("", 0, "Type I Error for Tests", 0, "", 0, testHeaders(1), 0, testHeaders(2), 0, testHeaders(3), 0, testHeaders(4), 0, testHeaders(5), 0, layout)
                        ReportWriter.InvokeLateCall(StringTable5.GetResourceId(1347672), 0, "mean sub", 0, "Ng sub", 0, cells(1), 0, cells(2), 0, cells(3), 0, cells(4), 0, cells(5), 0, layout)
                        ReportWriter.InvokeLateCall("Grp#, N Used", 0, "of Means", 0, StringTable5.GetResourceId(1347954), 0, subHeaders(1), 0, subHeaders(2), 0, subHeaders(3), 0, subHeaders(4), 0, subHeaders(5), 0, layout)
                        ReportWriter.SetScrollDirections(layout, 0, 0)
                        headerDone = 1
                    End If
                    ReDim cells(20)
                    cells(1) = simIndex
                    cells(2) = FormattingHelpers.FormatNumeric(results(simIndex).N(0), AppGlobals.LabelsB(0))
                    cells(3) = FormattingHelpers.FormatNumeric(groupStats(4, simIndex), AppGlobals.LabelsB(sim.DecimalRptProbs))

                    ' As in stage 3, slot 4 is skipped and the first test value goes into slot 5.
                    cellIdx = 4
                    For testIdx = 0 To sim.NumTests - 1
                        If sim.TestActive(testIdx) Then
                            cellIdx = cellIdx + 1
                            ' AlphaTrial is read with indices (test, 0, 0), one value per active
                            ' test.
                            cells(cellIdx) = FormattingHelpers.FormatNumeric(betaHolds(simIndex).Hold.AlphaTrial(testIdx, 0, 0), AppGlobals.LabelsB(sim.DecimalRptProbs))
                        End If
                    Next testIdx

                    ' The same 14-slot print as stage 3; trailing slots print empty when fewer
                    ' tests are active.
                    ReportWriter.InvokeLateCall(cells(1), 2, cells(2), 2, cells(3), 2, cells(5), 2, cells(6), 2, cells(7), 2, cells(8), 2, cells(9), 2, cells(10), 2, cells(11), 2, cells(12), 2, cells(13), 2, cells(14), 2, layout)


                    If AppGlobals.ProcessData.CursorPosition > AppGlobals.ProcessData.PageLimit Then headerDone = 0

                Next simIndex
                ExecuteReportStage(-1, simIndex, groupStats, betaHolds, summaryLines, sim, results, masterData, simData, masterGroups, estGroups, rulers, cells, layout)
                ReportWriter.WriteEmptyRow(layout)
            ' Stage 5 builds a summary template for the current simIndex by appending labels and
            ' resource text, then swaps each token for a formatted value.
            Case 5

                summaryLines(simIndex) = "Group: "

                summaryLines(simIndex) = summaryLines(simIndex) + " # of Groups = "
                summaryLines(simIndex) = summaryLines(simIndex) + " N = "
                summaryLines(simIndex) = summaryLines(simIndex) + " M = "
                summaryLines(simIndex) = summaryLines(simIndex) + StringTable5.GetResourceId(1258673)
                summaryLines(simIndex) = summaryLines(simIndex) + StringTable5.GetResourceId(1258847)

                ' The per-group N is the total N(0) divided by NGroups: 120 over 4 groups gives
                ' 30, formatted with LabelsB(1).
                lineText = FormattingHelpers.FormatNumeric(results(simIndex).N(0) / sim.NGroups, AppGlobals.LabelsB(1))
                summaryLines(simIndex) = FormattingHelpers.ReplaceWithFallback(summaryLines(simIndex), StringTable5.GetResourceId(984859), lineText, StringTable5.GetResourceId(984866))
                ' Each replacement passes the same fourth argument. The group count is again
                ' written as NGroups - 1, and the total N as the raw N(0).
                summaryLines(simIndex) = FormattingHelpers.ReplaceWithFallback(summaryLines(simIndex), StringTable5.GetResourceId(1167717), CStr(sim.NGroups - 1), StringTable5.GetResourceId(984866)) : summaryLines(simIndex) = FormattingHelpers.ReplaceWithFallback(summaryLines(simIndex), StringTable5.GetResourceId(1167733), CStr(results(simIndex).N(0)), StringTable5.GetResourceId(984866))
                summaryLines(simIndex) = FormattingHelpers.ReplaceWithFallback(summaryLines(simIndex), StringTable5.GetResourceId(1048488), sim.H0Dist, StringTable5.GetResourceId(984866)) : summaryLines(simIndex) = FormattingHelpers.ReplaceWithFallback(summaryLines(simIndex), StringTable5.GetResourceId(1048497), sim.H1Dist, StringTable5.GetResourceId(984866))

                ' basePower and altPower are the overall PowerTrial values for the selected test
                ' type, third index 0 and 1 respectively.
                basePower = results(simIndex).H.PowerTrial(sim.TestType, 0, 0)
                altPower = results(simIndex).H.PowerTrial(sim.TestType, 0, 1)
                summaryLines(simIndex) = FormattingHelpers.ReplaceWithFallback(summaryLines(simIndex), StringTable5.GetResourceId(988278), CStr(basePower), StringTable5.GetResourceId(984866))

                summaryLines(simIndex) = FormattingHelpers.ReplaceWithFallback(summaryLines(simIndex), StringTable5.GetResourceId(1167708), CStr(altPower), StringTable5.GetResourceId(984866))

                ' These replacements read cells(4) and cells(5) as the caller left them, since
                ' this stage never fills cells itself.
                summaryLines(simIndex) = FormattingHelpers.ReplaceWithFallback(summaryLines(simIndex), StringTable5.GetResourceId(321874), cells(4), StringTable5.GetResourceId(984866)) : summaryLines(simIndex) = FormattingHelpers.ReplaceWithFallback(summaryLines(simIndex), StringTable5.GetResourceId(1247304), cells(5), StringTable5.GetResourceId(984866))

                ' lineText first holds the master Sm and is then overwritten with the simulated
                ' Sm, and that simulated value is reused by the compare-mode replacement below.
                lineText = FormattingHelpers.FormatNumeric(masterData(0).Sm, AppGlobals.LabelsB(sim.DecimalMeans)) : summaryLines(simIndex) = FormattingHelpers.ReplaceWithFallback(summaryLines(simIndex), StringTable5.GetResourceId(1200926), lineText, StringTable5.GetResourceId(984866))
                lineText = FormattingHelpers.FormatNumeric(simData(0).Sm, AppGlobals.LabelsB(sim.DecimalMeans))
                summaryLines(simIndex) = FormattingHelpers.ReplaceWithFallback(summaryLines(simIndex), StringTable5.GetResourceId(1190784), lineText, StringTable5.GetResourceId(984866)) : summaryLines(simIndex) = FormattingHelpers.ReplaceWithFallback(summaryLines(simIndex), StringTable5.GetResourceId(1048525), CStr(simData(1).NCnt), StringTable5.GetResourceId(984866))

                ' cells(8) is likewise taken from whatever the buffer held on entry.
                summaryLines(simIndex) = FormattingHelpers.ReplaceWithFallback(summaryLines(simIndex), StringTable5.GetResourceId(988285), cells(8), StringTable5.GetResourceId(984866))

                ' Compare-mode replacements run after the fallback ones and use mode 0.
                summaryLines(simIndex) = FormattingHelpers.ReplaceWithCompareMode(0, summaryLines(simIndex), StringTable5.GetResourceId(322349), lineText)
                summaryLines(simIndex) = FormattingHelpers.ReplaceWithCompareMode(0, summaryLines(simIndex), StringTable5.GetResourceId(985016), sim.Test)

                ' When no parameters are in use, the parameter token is replaced with an empty
                ' string instead.
                If sim.NumUsed > 0 Then
                    lineText = StringTable5.GetResourceId(1258942)
                    Select Case listMode
                        Case 2
                            For usedIdx = 1 To sim.NumUsed
                                ' Each used parameter is one character of simData(1).P.Parms at
                                ' position Used(usedIdx); two specific characters are swapped for
                                ' alternative resource text.
                                parmName = Mid(simData(1).P.Parms, sim.Used(usedIdx), 1) : If parmName = StringTable5.GetResourceId(310747) Then parmName = StringTable5.GetResourceId(1046712)
                                If parmName = StringTable5.GetResourceId(320579) Then parmName = StringTable5.GetResourceId(1046717)
                                lineText = lineText + parmName + StringTable5.GetResourceId(1065817) + FormattingHelpers.FormatNumeric(results(simIndex).X(sim.Used(usedIdx)), AppGlobals.LabelsB(sim.DecimalMeans))
                                If usedIdx < sim.NumUsed Then lineText = lineText + StringTable5.GetResourceId(1059231)
                            Next usedIdx
                        Case Else
                            ' This branch joins the items in list form. With three used parameters
                            ' the first becomes lineText, the second is added after one separator,
                            ' and the third after a different final separator.
                            For usedIdx = 1 To sim.NumUsed
                                parmName = Mid(simData(1).P.Parms, sim.Used(usedIdx), 1) : If parmName = StringTable5.GetResourceId(310747) Then parmName = StringTable5.GetResourceId(1046712)
                                If parmName = StringTable5.GetResourceId(320579) Then parmName = StringTable5.GetResourceId(1046717)
                                parmName = parmName + StringTable5.GetResourceId(1065817) + FormattingHelpers.FormatNumeric(results(simIndex).X(sim.Used(usedIdx)), AppGlobals.LabelsB(sim.DecimalMeans))
                                ' Select Case takes the first matching case, so with a single used
                                ' parameter usedIdx 1 matches Case 1 and no separator is added.
                                Select Case usedIdx
                                    Case 1
                                        lineText = parmName
                                    Case sim.NumUsed
                                        lineText = lineText + StringTable5.GetResourceId(1167677) + parmName
                                    Case Else
                                        lineText = lineText + StringTable5.GetResourceId(318269) + parmName
                                End Select
                            Next usedIdx

                    End Select
                    ' The joined list is wrapped in a leading and a trailing resource string
                    ' before replacing the token.
                    lineText = StringTable5.GetResourceId(1258942) + lineText + StringTable5.GetResourceId(136506)
                    summaryLines(simIndex) = FormattingHelpers.ReplaceWithCompareMode(0, summaryLines(simIndex), StringTable5.GetResourceId(1259035), lineText)
                Else
                    summaryLines(simIndex) = FormattingHelpers.ReplaceWithCompareMode(0, summaryLines(simIndex), StringTable5.GetResourceId(1259035), "")
                End If
            ' Stage 6 prints, for each simulation, every defined group set twice: first from
            ' masterGroups (passIdx 0), then from estGroups (passIdx 1).
            Case 6
                '******************************************************************
                '   /* Write Master/N OR ALL/N */
                '******************************************************************
                layout.SectionStarted = 1
                defsShown = 0
                For simIndex = 1 To CInt(sim.NumJs)
                    ' headerDone is reset once per simulation, before the label, so the second
                    ' pass runs under the same header unless the page overflows.
                    headerDone = 0 : passIdx = 0
Keepgoing:
                    ' groupStart begins at 1 and grows by the size of the previous set. With
                    ' Grps(0) 0, Grps(1) 2 and Grps(2) 3, set 1 covers groups 1-2 and set 2 covers
                    ' 3-5.
                    groupStart = 1

                    For setIdx = 1 To 9
                        groupStart = groupStart + sim.Grps(setIdx - 1)
                        ' Sets of size 0 print nothing, but their size is still added to
                        ' groupStart on the next step.
                        If sim.Grps(setIdx) > 0 Then

                            ' groupEnd is the last group of this set, inclusive.
                            groupEnd = groupStart + sim.Grps(setIdx) - 1
                            If headerDone = 0 Then
                                AppGlobals.ProcessData.Increment = 8 + sim.NGroups + sim.ShowDefs * 12
                                ReportWriter.ApplyTabStops(rulers(1), layout)
                                layout.Ruler = rulers(1)
                                layout.PageTitle.Line2a = sim.RptTitle
                                savedLeft = AppGlobals.MarginLeft
                                savedTop = AppGlobals.MarginTop
                                AppGlobals.MarginLeft = 0
                                AppGlobals.MarginTop = 0
                                ReportWriter.WriteReport(layout)
                                AppGlobals.MarginTop = savedTop
                                AppGlobals.MarginLeft = savedLeft
                                ReportWriter.ApplyTabStops(rulers(1), layout)
                                ReportWriter.SetScrollDirections(layout, 1, 1)
                                ReportWriter.AppendTextAndReset("Group Data " + CStr(simIndex), StringTable5.GetResourceId(1348778), 0, layout)

                                ' The header line starts with groupStats(4, simIndex) and then
                                ' lists each used parameter with its value from results.X.
                                headerLine = StringTable5.GetResourceId(1348821) + FormattingHelpers.FormatNumeric(groupStats(4, simIndex), AppGlobals.LabelsB(sim.DecimalRptProbs)) + StringTable5.GetResourceId(318269)
                                lineText = ""
                                For usedIdx = 1 To sim.NumUsed
                                    parmName = Mid(simData(1).P.Parms, sim.Used(usedIdx), 1) : If parmName = StringTable5.GetResourceId(310747) Then parmName = StringTable5.GetResourceId(1046712)
                                    If parmName = StringTable5.GetResourceId(320579) Then parmName = StringTable5.GetResourceId(1046717)
                                    lineText = lineText + parmName + StringTable5.GetResourceId(1065817) + FormattingHelpers.FormatNumeric(results(simIndex).X(sim.Used(usedIdx)), AppGlobals.LabelsB(sim.DecimalMeans))
                                    ' A separator goes between parameters but not after the last
                                    ' one.
                                    If usedIdx < sim.NumUsed Then lineText = lineText + StringTable5.GetResourceId(318269)
                                Next usedIdx
                                headerLine = headerLine + lineText
                                ReportWriter.AppendText(headerLine, 0, layout)
                                headerLine = ""
                                ReportWriter.AppendText(StringTable5.GetResourceId(1348850) + sim.Test, 0, layout)
                                ReportWriter.SetScrollDirections(layout, 1, 1)

                                ReportWriter.WriteEmptyRow(layout)

                                ' Eleven tab positions with eleven flags set the column layout for
                                ' the group rows.
                                ReportWriter.SetRulerTabsTen(rulers(3), 11, 0.5, 1, 1.6, 2.8, 3.6, 4.2, 4.4, 6, 6.8, 7.2, 7.8, 1, 0, 0, 1, 1, 1, 0, 1, 1, 1, 1)

                                ReportWriter.ApplyTabStops(rulers(3), layout)
                                ReportWriter.InvokeLateCall(StringTable5.GetResourceId(1348879), 0, "", 0, "Significance Test  (alpha)", 0, "", 0, "Significance Test  (alpha)", 0, "Averaged", 0, "Results", 0, layout)
                                ReportWriter.InvokeLateCall(StringTable5.GetResourceId(1046852), 0, StringTable5.GetResourceId(47319), 0, StringTable5.GetResourceId(58953), 0, StringTable5.GetResourceId(1348890), 0, StringTable5.GetResourceId(70503), 0, StringTable5.GetResourceId(1260823), 0, StringTable5.GetResourceId(1171648), 0, layout)

                                ReportWriter.SetScrollDirections(layout, 0, 0)
                                headerDone = 1
                            End If

                            ' Each group row gets a fresh 0..16 buffer so the total row below
                            ' doesn't inherit old values.
                            ReDim cells(16)

                            ' A one-group set shows its number and label; a wider set shows "first
                            ' sep last" for both.
                            If sim.Grps(setIdx) = 1 Then
                                cells(2) = FormattingHelpers.FormatNumeric(groupStart, AppGlobals.LabelsB(0))
                                cells(3) = masterGroups(groupStart, simIndex).Label
                            Else
                                cells(2) = FormattingHelpers.FormatNumeric(groupStart, AppGlobals.LabelsB(0)) + StringTable5.GetResourceId(265974) + FormattingHelpers.FormatNumeric(groupEnd, AppGlobals.LabelsB(0))
                                cells(3) = masterGroups(groupStart, simIndex).Label + StringTable5.GetResourceId(265974) + masterGroups(groupEnd, simIndex).Label
                            End If

                            ' The N column pairs the first group's N with the total N(0).
                            cells(4) = FormattingHelpers.FormatNumeric(results(simIndex).N(groupStart), AppGlobals.LabelsB(0)) + StringTable5.GetResourceId(78944) + FormattingHelpers.FormatNumeric(results(simIndex).N(0), AppGlobals.LabelsB(0))


                            '****** Begin print section *********

                            If passIdx = 0 Then
                                cells(1) = StringTable5.GetResourceId(1134835)
                                ' Mean and Mdl2 come from the first group of the set, but the SD
                                ' column averages SdT over every group in the set: SdT values 1.0
                                ' and 1.2 give 1.1. sampleCount is at least 1 because empty sets
                                ' are skipped.
                                cells(5) = FormattingHelpers.FormatNumeric(masterGroups(groupStart, simIndex).Mean, AppGlobals.LabelsB(sim.DecimalMeans)) : sdSum = 0 : sampleCount = 0 : For pairIdx = groupStart To groupEnd : sampleCount = sampleCount + 1 : sdSum = sdSum + masterGroups(pairIdx, simIndex).SdT : Next pairIdx
                                cells(6) = FormattingHelpers.FormatNumeric(sdSum / sampleCount, AppGlobals.LabelsB(sim.DecimalMeans))
                                cells(7) = masterGroups(groupStart, simIndex).Mdl2
                            Else
                                cells(1) = StringTable5.GetResourceId(1134840)
                                cells(5) = FormattingHelpers.FormatNumeric(estGroups(groupStart, simIndex).Mean, AppGlobals.LabelsB(sim.DecimalMeans)) : sdSum = 0 : sampleCount = 0 : For pairIdx = groupStart To groupEnd : sampleCount = sampleCount + 1 : sdSum = sdSum + estGroups(pairIdx, simIndex).SdT : Next pairIdx
                                cells(6) = FormattingHelpers.FormatNumeric(sdSum / sampleCount, AppGlobals.LabelsB(sim.DecimalMeans))
                                cells(7) = estGroups(groupStart, simIndex).Mdl2
                            End If

                            ReportWriter.InvokeLateCall(cells(1), 2, cells(2), 2, cells(3), 2, cells(4), 2, cells(5), 2, cells(6), 2, cells(7), 2, layout)
                            ' After the set that ends at the last group, an extra row prints the
                            ' overall Sm and SdT stored at index 0 of the group array for this
                            ' pass.
                            If groupEnd = sim.NGroups Then

                                ReDim cells(16)

                                If passIdx = 0 Then  'This is the master/n case
                                    cells(1) = StringTable5.GetResourceId(1134835)
                                    cells(2) = StringTable5.GetResourceId(1260837)
                                    ' Slots 3, 4 and 7 stay empty in this total row because the
                                    ' buffer was just rebuilt.
                                    cells(5) = StringTable5.GetResourceId(1348897) + FormattingHelpers.FormatNumeric(masterGroups(0, simIndex).Sm, AppGlobals.LabelsB(sim.DecimalMeans)) : cells(6) = FormattingHelpers.FormatNumeric(masterGroups(0, simIndex).SdT, AppGlobals.LabelsB(sim.DecimalMeans))
                                Else
                                    cells(1) = StringTable5.GetResourceId(1134840)
                                    cells(2) = StringTable5.GetResourceId(1260837)
                                    cells(5) = StringTable5.GetResourceId(1348897) + FormattingHelpers.FormatNumeric(estGroups(0, simIndex).Sm, AppGlobals.LabelsB(sim.DecimalMeans)) : cells(6) = FormattingHelpers.FormatNumeric(estGroups(0, simIndex).SdT, AppGlobals.LabelsB(sim.DecimalMeans))
                                End If
                                ReportWriter.InvokeLateCall(cells(1), 2, cells(2), 2, cells(3), 2, cells(4), 2, cells(5), 2, cells(6), 2, cells(7), 2, layout)
                            End If
                            ' Checked after each set, so a page break can fall between sets or
                            ' between the two passes.
                            If AppGlobals.ProcessData.CursorPosition > AppGlobals.ProcessData.PageLimit Then headerDone = 0
                        End If
                    Next setIdx
                    ReportWriter.WriteEmptyRow(layout)
                    ' The jump back repeats the set loop once with passIdx 1; passIdx 2 ends the
                    ' repeat and moves on.
                    passIdx = passIdx + 1 : If passIdx <= 1 Then GoTo Keepgoing

                    ' defsShown limits the definitions block to once per call, right after the
                    ' first simulation's two passes.
                    If (sim.ShowDefs And CBool(defsShown = 0)) Then
                        layout.SectionStarted = 1
                        defsShown = 1
                        lineCount = 8
                        ReDim defLines(lineCount)
                        defLines(0) = "DEFINITIONS: Not applicable to this output."
                        defLines(1) = StringTable5.GetResourceId(1348971)
                        defLines(2) = StringTable5.GetResourceId(1349117)
                        defLines(3) = "VARS = Variance Estimator"
                        defLines(4) = "Var estimator = S^2 = the 'pooled' S^2 that the variance estimator is M0, M2, or M3 based."
                        defLines(5) = "O'Brien's H = Possible H values of the VARD."
                        defLines(6) = "VARD = Vardeman's approximate N* = Har. Mean N's for all test variance estimators."
                        defLines(7) = "Par = Parametric estimator = M1 (df2 = N-1)"
                        defLines(8) = "M2 = N*(K-1) * VARS/x2(.95, K-1)   and M3 = (K-1)*VARS/x2(.99,K-1)  [F(.5,K-1...;.05)]"
                        ChartHelpers.WrapTextLines(110, lineCount, defLines, layout)
                        ReportWriter.WriteEmptyRow(layout)
                    End If
                Next simIndex

            ' Stage 8 prints, per simulation, a group-by-group matrix with power in the upper
            ' triangle and alpha in the lower. The margins stay zeroed for the whole stage.
            Case 8
                savedLeft = AppGlobals.MarginLeft : savedTop = AppGlobals.MarginTop
                AppGlobals.MarginLeft = 0 : AppGlobals.MarginTop = 0
                For simIndex = 1 To CInt(sim.NumJs)

                    ' The matrix stage uses a fixed base of 12 plus the group count, ignoring
                    ' ShowDefs.
                    AppGlobals.ProcessData.Increment = 12 + sim.NGroups
                    Call MatrixOps.CreatePrintSettings(printSettings) : printSettings.Page = layout.PageTitle : printSettings.SectionTitle = StringTable5.GetResourceId(1358355) + CStr(simIndex) : printSettings.Footer1 = StringTable5.GetResourceId(1358491) : printSettings.Footer2 = StringTable5.GetResourceId(1358683) : printSettings.Footer3 = StringTable5.GetResourceId(1358899) : printSettings.Dbl = doubleSpacing
                    ' Only the first seven columns get a format, matching MaxColumns of 7.
                    For colIdx = 1 To 7 : printSettings.ColFormat(colIdx) = AppGlobals.LabelsB(sim.DecimalRptProbs) : Next colIdx
                    ' Rows and columns both equal NGroups. MaxRows follows the page limit, and
                    ' column 1 is a fixed column holding each group's mean.
                    printSettings.NumHeaders = 1 : printSettings.BoldHeaders = True : printSettings.UnderlineHeaders = True : printSettings.MatFormat = 1 : printSettings.CornerText1 = StringTable5.GetResourceId(1192012) : printSettings.NumRows = sim.NGroups : printSettings.NumColumns = sim.NGroups : printSettings.MaxRows = AppGlobals.ProcessData.PageLimit : printSettings.MaxColumns = 7 : printSettings.FixedColumn = 1 : printSettings.FixedColumnLabel1 = StringTable5.GetResourceId(80402) : printSettings.FixedColumnFormat = AppGlobals.LabelsB(sim.DecimalMeans)

                    ReportWriter.SetRulerTabsEight(rulers(3), 9, 0.5, 1.5, 2.3, 3.1, 3.9, 4.7, 5.5, 6.3, 7.1, 1, 1, 1, 1, 1, 1, 1, 1, 1) 'Probs
                    printSettings.LabelRuler = rulers(3) : printSettings.DataRuler = rulers(3)
                    ' matrix column 1 is the mean and column j+1 stands for group j, hence NGroups
                    ' + 1 columns beyond index 0.
                    ReDim rowLabels(sim.NGroups) : ReDim matrix(sim.NGroups, sim.NGroups + 1)
                    For groupEnd = 1 To sim.NGroups
                        ' The diagonal cell of each group is set to the MinDoubleLimit sentinel.
                        matrix(groupEnd, groupEnd + 1) = AppGlobals.MinDoubleLimit : matrix(groupEnd, 1) = estGroups(groupEnd, simIndex).Mean
                        rowLabels(groupEnd) = estGroups(groupEnd, simIndex).Label
                    Next groupEnd
                    For groupEnd = 1 To sim.NGroups - 1
                        ' For NGroups = 3, the upper cells (1,3), (1,4) and (2,4) get power for
                        ' pairs 1-2, 1-3 and 2-3. The mirrored lower cells (2,2), (3,2) and (3,3)
                        ' get the alpha for the same pairs.
                        For pairIdx = groupEnd + 1 To sim.NGroups
                            If groupEnd <> pairIdx Then
                                matrix(groupEnd, pairIdx + 1) = results(simIndex).H.PowerTrial(sim.TestType, groupEnd, pairIdx)
                                ' A power value is negated when its pair's Status is nonzero;
                                ' sentinel values are never negated.
                                If matrix(groupEnd, pairIdx + 1) <> AppGlobals.MinDoubleLimit Then
                                    If results(simIndex).H.Status(groupEnd, pairIdx) <> 0 Then matrix(groupEnd, pairIdx + 1) = -matrix(groupEnd, pairIdx + 1)
                                End If
                                matrix(pairIdx, groupEnd + 1) = results(simIndex).H.AlphaTrial(sim.TestType, groupEnd, pairIdx)
                            End If
                        Next pairIdx
                    Next groupEnd
                    ' The same label array serves as row labels and both header label sets.
                    MatrixOps.PrintMatrixPages(1, printSettings, matrix, rowLabels, rowLabels, rowLabels, layout)

                Next simIndex
                ' Margins are restored only after every simulation's matrix has printed.
                AppGlobals.MarginTop = savedTop : AppGlobals.MarginLeft = savedLeft
            ' Stage 9 writes only the header of the true-variables table and then leaves the
            ' routine.
            Case 9

                ' Besides the usual terms, the increment adds one row per group whenever ShowCI is
                ' nonzero.
                AppGlobals.ProcessData.Increment = 8 + sim.NGroups + sim.ShowDefs * 12 + sim.NGroups * sim.ShowCI
                ReportWriter.ApplyTabStops(rulers(1), layout)
                layout.Ruler = rulers(1)
                layout.PageTitle.Line2a = sim.RptTitle
                savedLeft = AppGlobals.MarginLeft
                savedTop = AppGlobals.MarginTop
                AppGlobals.MarginLeft = 0
                AppGlobals.MarginTop = 0
                ReportWriter.WriteReport(layout)
                AppGlobals.MarginTop = savedTop
                AppGlobals.MarginLeft = savedLeft
                ReportWriter.ApplyTabStops(rulers(1), layout)
                ReportWriter.SetScrollDirections(layout, 1, 1)
                ReportWriter.AppendTextAndReset("True Variables (k=" + CStr(sim.NGroups - 1) + StringTable5.GetResourceId(1357263), "N Used", 0, layout)
                ReportWriter.AppendText(StringTable5.GetResourceId(1348850) + sim.Test, 0, layout)
                ReportWriter.SetScrollDirections(layout, 0, 0)
                ReportWriter.WriteEmptyRow(layout)
                ' Fifteen evenly spaced stops (0.5 apart after the first) with fifteen flags.
                ReportWriter.SetRulerLayoutFull(rulers(2), 15, 0.5, 1.3, 1.8, 2.3, 2.8, 3.3, 3.8, 4.3, 4.8, 5.3, 5.8, 6.3, 6.8, 7.3, 7.8, 0, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1)
                ReportWriter.ApplyTabStops(rulers(2), layout)

                ReportWriter.SetScrollDirections(layout, 1, 1)

                ReDim subHeaders(16)
                ' Used values 1 through 6 each pick that character of Parms; any other value
                ' leaves the header slot empty.
                For usedIdx = 1 To sim.NumUsed
                    Select Case sim.Used(usedIdx)
                        Case 1
                            subHeaders(usedIdx) = Mid(simData(1).P.Parms, 1, 1)
                        Case 2
                            subHeaders(usedIdx) = Mid(simData(1).P.Parms, 2, 1)
                        Case 3
                            subHeaders(usedIdx) = Mid(simData(1).P.Parms, 3, 1)
                        Case 4
                            subHeaders(usedIdx) = Mid(simData(1).P.Parms, 4, 1)
                        Case 5
                            subHeaders(usedIdx) = Mid(simData(1).P.Parms, 5, 1)
                        Case 6
                            subHeaders(usedIdx) = Mid(simData(1).P.Parms, 6, 1)
                    End Select
                    ' The same two character substitutions as in the summary and group stages
                    ' apply here.
                    If subHeaders(usedIdx) = StringTable5.GetResourceId(310747) Then subHeaders(usedIdx) = StringTable5.GetResourceId(1046712)
                    If subHeaders(usedIdx) = StringTable5.GetResourceId(320579) Then subHeaders(usedIdx) = StringTable5.GetResourceId(1046717)
                Next usedIdx
                ReportWriter.InvokeLateCall("", 0, "", 0, StringTable5.GetResourceId(1192012), 0, StringTable5.GetResourceId(1107922), 0, "", 0, "", 0, "", 0, "", 0, "", 0, "", 0, layout)
                ReportWriter.InvokeLateCall("", 0, StringTable5.GetResourceId(1351151), 0, StringTable5.GetResourceId(1351160), 0, StringTable5.GetResourceId(1351160), 0, StringTable5.GetResourceId(1351171), 0, StringTable5.GetResourceId(1257716), 0, StringTable5.GetResourceId(1257716), 0, "", 0, "", 0, "", 0, layout)
                ReportWriter.InvokeLateCall(StringTable5.GetResourceId(1347672), 0, StringTable5.GetResourceId(1359140), 0, StringTable5.GetResourceId(983861), 0, StringTable5.GetResourceId(983861), 0, StringTable5.GetResourceId(1359140), 0, StringTable5.GetResourceId(80402), 0, StringTable5.GetResourceId(290210), 0, StringTable5.GetResourceId(983778), 0, StringTable5.GetResourceId(983765), 0, "", 0, layout)
                ' The last row carries up to six parameter names after the fixed column labels.
                ReportWriter.InvokeLateCall(StringTable5.GetResourceId(1174864), 0, StringTable5.GetResourceId(326675), 0, StringTable5.GetResourceId(1189526), 0, StringTable5.GetResourceId(320582), 0, StringTable5.GetResourceId(326675), 0, StringTable5.GetResourceId(1257744), 0, StringTable5.GetResourceId(1257755), 0, StringTable5.GetResourceId(1351191), 0, StringTable5.GetResourceId(1351191), 0, subHeaders(1), 0, subHeaders(2), 0, subHeaders(3), 0, subHeaders(4), 0, subHeaders(5), 0, subHeaders(6), 0, layout)
                ReportWriter.SetScrollDirections(layout, 0, 0)
                ' The routine returns right after the header, so this stage writes no data rows
                ' and no trailing empty row.
                Exit Sub
            ' Stage 10 gives one row per simulation comparing group 1 against every other group
            ' for the selected test type.
            Case 10

                layout.SectionStarted = 1
                headerDone = 0
                For simIndex = 1 To CInt(sim.NumJs)
                    If headerDone = 0 Then
                        AppGlobals.ProcessData.Increment = 12 + sim.NGroups + sim.ShowDefs * 12
                        ReportWriter.ApplyTabStops(rulers(1), layout)
                        layout.Ruler = rulers(1)
                        layout.PageTitle.Line2a = sim.RptTitle
                        savedLeft = AppGlobals.MarginLeft
                        savedTop = AppGlobals.MarginTop
                        AppGlobals.MarginLeft = 0
                        AppGlobals.MarginTop = 0

                        ReportWriter.WriteReport(layout)
                        AppGlobals.MarginTop = savedTop
                        AppGlobals.MarginLeft = savedLeft

                        ReportWriter.ApplyTabStops(rulers(1), layout)
                        ReportWriter.SetScrollDirections(layout, 1, 1)
                        ' Here k is reported as the full NGroups, not NGroups - 1.
                        ReportWriter.AppendTextAndReset("N-Group vs N-Group Results (k=" + CStr(sim.NGroups) + StringTable5.GetResourceId(1347657), StringTable5.GetResourceId(1351301), 0, layout)
                        ReportWriter.AppendText(StringTable5.GetResourceId(1348850) + sim.Test, 0, layout)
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
                    cells(1) = FormattingHelpers.FormatNumeric(simIndex, AppGlobals.LabelsB(0))
                    ' Both counters are cleared per simulation before tallying pair statuses.
                    otherCount = 0 : matchCount = 0
                    powerIdx = simIndex
                    ' The outer loop runs only for group 1, so only pairs (1,2)..(1,NGroups) are
                    ' counted: three pairs when NGroups is 4.
                    For groupEnd = 1 To 1
                        For pairIdx = groupEnd + 1 To sim.NGroups
                            ' A Status of 1 counts as a match; every other value counts toward
                            ' otherCount.
                            If results(powerIdx).H.Status(groupEnd, pairIdx) = 1 Then
                                matchCount = matchCount + 1
                            Else
                                otherCount = otherCount + 1
                            End If
                        Next pairIdx
                    Next groupEnd
                    cells(2) = FormattingHelpers.FormatNumeric(otherCount, AppGlobals.LabelsB(0)) + StringTable5.GetResourceId(78944) + FormattingHelpers.FormatNumeric(matchCount, AppGlobals.LabelsB(0))

                    pwrIdx = simIndex : testType = sim.TestType
                    ' Cnt(0,1) and Cnt(1,0) are each divided by Pairs(3); when Pairs(3) is not
                    ' positive the column shows 0.
                    cells(3) = FormattingHelpers.FormatNumeric(If(results(pwrIdx).H.Sim.Pwr(testType).Pairs(3) > 0, results(pwrIdx).H.Sim.Pwr(testType).Cnt(0, 1) / results(pwrIdx).H.Sim.Pwr(testType).Pairs(3), 0), AppGlobals.LabelsB(2))
                    cells(4) = FormattingHelpers.FormatNumeric(If(results(pwrIdx).H.Sim.Pwr(testType).Pairs(3) > 0, results(pwrIdx).H.Sim.Pwr(testType).Cnt(1, 0) / results(pwrIdx).H.Sim.Pwr(testType).Pairs(3), 0), AppGlobals.LabelsB(2))

                    ' Cnt is read as a 2x2 table, and the row and column sums feed the rates
                    ' below.
                    row0Count = results(pwrIdx).H.Sim.Pwr(testType).Cnt(0, 0) + results(pwrIdx).H.Sim.Pwr(testType).Cnt(0, 1)

                    row1Count = results(pwrIdx).H.Sim.Pwr(testType).Cnt(1, 0) + results(pwrIdx).H.Sim.Pwr(testType).Cnt(1, 1)
                    col1Count = results(pwrIdx).H.Sim.Pwr(testType).Cnt(0, 1) + results(pwrIdx).H.Sim.Pwr(testType).Cnt(1, 1)
                    col0Count = results(pwrIdx).H.Sim.Pwr(testType).Cnt(0, 0) + results(pwrIdx).H.Sim.Pwr(testType).Cnt(1, 0)
                    totalCount = row0Count + row1Count
                    ' With Cnt(0,0)=40, Cnt(0,1)=10, Cnt(1,0)=5 and Cnt(1,1)=45, the off-diagonal
                    ' share is 15/100 = 0.15. The row rates that follow are 10/50 = 0.2 and 5/50 =
                    ' 0.1, and the column rates are 10/55 and 5/45. Any zero denominator yields 0.
                    If totalCount > 0 Then ratio = (results(pwrIdx).H.Sim.Pwr(testType).Cnt(1, 0) + results(pwrIdx).H.Sim.Pwr(testType).Cnt(0, 1)) / totalCount Else ratio = 0
                    cells(5) = FormattingHelpers.FormatNumeric(ratio, AppGlobals.LabelsB(sim.DecimalRptProbs))
                    If row0Count > 0 Then ratio = results(pwrIdx).H.Sim.Pwr(testType).Cnt(0, 1) / row0Count Else ratio = 0
                    cells(6) = FormattingHelpers.FormatNumeric(ratio, AppGlobals.LabelsB(sim.DecimalRptProbs))
                    If row1Count > 0 Then ratio = results(pwrIdx).H.Sim.Pwr(testType).Cnt(1, 0) / row1Count Else ratio = 0
                    cells(7) = FormattingHelpers.FormatNumeric(ratio, AppGlobals.LabelsB(sim.DecimalRptProbs))
                    If col1Count > 0 Then ratio = results(pwrIdx).H.Sim.Pwr(testType).Cnt(0, 1) / col1Count Else ratio = 0
                    cells(8) = FormattingHelpers.FormatNumeric(ratio, AppGlobals.LabelsB(sim.DecimalRptProbs))
                    If col0Count > 0 Then ratio = results(pwrIdx).H.Sim.Pwr(testType).Cnt(1, 0) / col0Count Else ratio = 0
                    cells(9) = FormattingHelpers.FormatNumeric(ratio, AppGlobals.LabelsB(sim.DecimalRptProbs))

                    If results(pwrIdx).H.Sim.Pwr(testType).Pairs(3) > 0 Then
                        ' Pairs(0) over Pairs(3) fills slot 11 and Pairs(1) over Pairs(3) fills
                        ' slot 10, so the printed order is the reverse of the computation order.
                        ratio = results(pwrIdx).H.Sim.Pwr(testType).Pairs(0) / results(pwrIdx).H.Sim.Pwr(testType).Pairs(3) : cells(11) = FormattingHelpers.FormatNumeric(ratio, AppGlobals.LabelsB(sim.DecimalRptProbs))
                        ratio = results(pwrIdx).H.Sim.Pwr(testType).Pairs(1) / results(pwrIdx).H.Sim.Pwr(testType).Pairs(3) : cells(10) = FormattingHelpers.FormatNumeric(ratio, AppGlobals.LabelsB(sim.DecimalRptProbs))

                    Else
                        ratio = 0 : cells(11) = FormattingHelpers.FormatNumeric(ratio, AppGlobals.LabelsB(sim.DecimalRptProbs)) : cells(10) = FormattingHelpers.FormatNumeric(ratio, AppGlobals.LabelsB(sim.DecimalRptProbs))

                    End If

                    ''''Find A1 and A2 first
                    powerIdx = simIndex
                    ' maxValue starts at -1 and minValue at 2, outside 0..1, so the first real
                    ' probability replaces both.
                    sampleCount = 0 : average = 0 : maxValue = -1 : minValue = 2

                    For groupEnd = 1 To 1
                        For pairIdx = groupEnd + 1 To sim.NGroups
                            ratio = results(powerIdx).H.PowerTrial(sim.TestType, groupEnd, pairIdx)
                            ' Pairs still holding the MinDoubleLimit sentinel are skipped and
                            ' don't count toward the average.
                            If ratio = AppGlobals.MinDoubleLimit Then GoTo x1
                            sampleCount = sampleCount + 1 : average = average + ratio
                            If ratio > maxValue Then maxValue = ratio
                            If ratio < minValue Then minValue = ratio
x1:
                        Next pairIdx
                    Next groupEnd
                    ' In a single-line If, every statement after Else belongs to Else, so all
                    ' three values become the sentinel when no pair was counted.
                    If sampleCount >= 1 Then average = average / sampleCount Else average = AppGlobals.MinDoubleLimit : maxValue = AppGlobals.MinDoubleLimit : minValue = AppGlobals.MinDoubleLimit
                    cells(12) = FormattingHelpers.FormatNumeric(average, AppGlobals.LabelsB(sim.DecimalRptProbs))

                    cells(13) = FormattingHelpers.FormatNumeric(minValue, AppGlobals.LabelsB(sim.DecimalRptProbs))

                    cells(14) = FormattingHelpers.FormatNumeric(maxValue, AppGlobals.LabelsB(sim.DecimalRptProbs))
                    ' All fourteen slots are printed, from the simulation number to the maximum
                    ' power.
                    ReportWriter.InvokeLateCall(cells(1), 2, cells(2), 2, cells(3), 2, cells(4), 2, cells(5), 2, cells(6), 2, cells(7), 2, cells(8), 2, cells(9), 2, cells(10), 2, cells(11), 2, cells(12), 2, cells(13), 2, cells(14), 2, layout)

                    If AppGlobals.ProcessData.CursorPosition > AppGlobals.ProcessData.PageLimit Then headerDone = 0

                Next simIndex
                '*****************************************************************
                ExecuteReportStage(-1, simIndex, groupStats, betaHolds, summaryLines, sim, results, masterData, simData, masterGroups, estGroups, rulers, cells, layout)
                ReportWriter.WriteEmptyRow(layout)
                ' The definitions follow the table and its N note when ShowDefs is set.
                If sim.ShowDefs Then
                    layout.SectionStarted = 1
                    lineCount = 15
                    ReDim defLines(lineCount)
                    defLines(0) = StringTable5.GetResourceId(1351524)
                    defLines(1) = StringTable5.GetResourceId(1359175)
                    defLines(2) = StringTable5.GetResourceId(1359272)
                    defLines(3) = "   Actual Result Values:"
                    defLines(4) = "        mean                   =  Mean of the simulated variable data over N*runs for that variable. True value is 0."
                    defLines(5) = "                  of    Sd            =  Standard deviation.  Value of 1 indicates true value "
                    defLines(6) = StringTable5.GetResourceId(1359563)
                    defLines(7) = "                  means ('C' refers to confounded) commensurate with the variances given in the M1column."
                    defLines(8) = StringTable5.GetResourceId(1359858)
                    defLines(9) = StringTable5.GetResourceId(1360056)
                    defLines(10) = "          H1 Alphas    =  Test value to estimate alpha."
                    defLines(11) = "      h0 < h1        =  Lower of alpha based on h0 version of Levene's test."
                    defLines(12) = "      h0 > h1        =  Lower of alpha based on h1 version of Levene's test."
                    defLines(13) = "     Avg Level        =  Average of the alphas either below about 10 or all."
                    defLines(14) = "     Avg Vector     =  NCnt if M1's are greater than the smallest one, otherwise it's the avg of two."
                    defLines(15) = StringTable5.GetResourceId(1360805)

                    ChartHelpers.WrapTextLines(110, lineCount, defLines, layout)
                    ReportWriter.WriteEmptyRow(layout)
                End If
            ' Stage 11 is the alpha counterpart of stage 10: one row per simulation with alpha
            ' rates and the average, minimum and maximum pairwise alpha for group 1.
            Case 11
                layout.SectionStarted = 1
                headerDone = 0
                For simIndex = 1 To CInt(sim.NumJs)
                    If headerDone = 0 Then
                        AppGlobals.ProcessData.Increment = 12 + sim.NGroups + sim.ShowDefs * 12
                        ReportWriter.ApplyTabStops(rulers(1), layout)
                        layout.Ruler = rulers(1)
                        layout.PageTitle.Line2a = sim.RptTitle
                        savedLeft = AppGlobals.MarginLeft
                        savedTop = AppGlobals.MarginTop
                        AppGlobals.MarginLeft = 0
                        AppGlobals.MarginTop = 0

                        ReportWriter.WriteReport(layout)
                        AppGlobals.MarginTop = savedTop
                        AppGlobals.MarginLeft = savedLeft

                        ReportWriter.ApplyTabStops(rulers(1), layout)
                        ReportWriter.SetScrollDirections(layout, 1, 1)
                        ReportWriter.AppendTextAndReset("H1      Variable or (k= " & CStr(sim.NGroups) & StringTable5.GetResourceId(1347657), StringTable5.GetResourceId(1353536), 0, layout)

                        ReportWriter.AppendText(StringTable5.GetResourceId(1348850) + sim.Test, 0, layout)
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

                    cells(1) = FormattingHelpers.FormatNumeric(simIndex, AppGlobals.LabelsB(0))

                    otherCount = 0 : matchCount = 0
                    ' The comparison count is simply NGroups - 1 rather than a tally of statuses.
                    otherCount = sim.NGroups - 1
                    cells(2) = FormattingHelpers.FormatNumeric(otherCount, AppGlobals.LabelsB(0))
                    alphaIdx = simIndex
                    ' The numerator is the second column of the Al table, Cnt(1,1)+Cnt(0,1). It is
                    ' divided first by Pairs(3) and then by the sum of all four counts, and either
                    ' shows 0 when its denominator is not positive.
                    cells(3) = FormattingHelpers.FormatNumeric(If(results(alphaIdx).H.Sim.Al(sim.TestType).Pairs(3) > 0, (results(alphaIdx).H.Sim.Al(sim.TestType).Cnt(1, 1) + results(alphaIdx).H.Sim.Al(sim.TestType).Cnt(0, 1)) / results(alphaIdx).H.Sim.Al(sim.TestType).Pairs(3), 0), AppGlobals.LabelsB(sim.DecimalRptProbs))
                    totalCount = results(alphaIdx).H.Sim.Al(sim.TestType).Cnt(0, 0) + results(alphaIdx).H.Sim.Al(sim.TestType).Cnt(0, 1) + results(alphaIdx).H.Sim.Al(sim.TestType).Cnt(1, 0) + results(alphaIdx).H.Sim.Al(sim.TestType).Cnt(1, 1)
                    cells(4) = FormattingHelpers.FormatNumeric(If(totalCount > 0, (results(alphaIdx).H.Sim.Al(sim.TestType).Cnt(1, 1) + results(alphaIdx).H.Sim.Al(sim.TestType).Cnt(0, 1)) / totalCount, 0), AppGlobals.LabelsB(sim.DecimalRptProbs))
                    ' The overall alpha trial (indices 0,0) and the stored results Alpha sit side
                    ' by side.
                    cells(5) = FormattingHelpers.FormatNumeric(results(simIndex).H.AlphaTrial(sim.TestType, 0, 0), AppGlobals.LabelsB(sim.DecimalRptProbs))
                    cells(6) = FormattingHelpers.FormatNumeric(results(simIndex).Alpha, AppGlobals.LabelsB(sim.DecimalRptProbs))


                    ''''Find A1 and A2 first
                    powerIdx = simIndex
                    sampleCount = 0 : average = 0 : maxValue = -1 : minValue = 2

                    For groupEnd = 1 To 1
                        For pairIdx = groupEnd + 1 To sim.NGroups
                            ' The same group-1 scan as stage 10, over AlphaTrial instead of
                            ' PowerTrial, with the same sentinel skip and starting bounds.
                            ratio = results(powerIdx).H.AlphaTrial(sim.TestType, groupEnd, pairIdx)
                            If ratio = AppGlobals.MinDoubleLimit Then GoTo x2
                            sampleCount = sampleCount + 1 : average = average + ratio
                            If ratio > maxValue Then maxValue = ratio
                            If ratio < minValue Then minValue = ratio
x2:
                        Next pairIdx
                    Next groupEnd
                    If sampleCount >= 1 Then average = average / sampleCount Else average = AppGlobals.MinDoubleLimit : maxValue = AppGlobals.MinDoubleLimit : minValue = AppGlobals.MinDoubleLimit
                    cells(7) = FormattingHelpers.FormatNumeric(average, AppGlobals.LabelsB(sim.DecimalRptProbs))

                    cells(8) = FormattingHelpers.FormatNumeric(minValue, AppGlobals.LabelsB(sim.DecimalRptProbs))

                    cells(9) = FormattingHelpers.FormatNumeric(maxValue, AppGlobals.LabelsB(sim.DecimalRptProbs))
                    ReportWriter.InvokeLateCall(cells(1), 2, cells(2), 2, cells(3), 2, cells(4), 2, cells(5), 2, cells(6), 2, cells(7), 2, cells(8), 2, cells(9), 2, layout)

                    If AppGlobals.ProcessData.CursorPosition > AppGlobals.ProcessData.PageLimit Then headerDone = 0

                Next simIndex
                ' The N note is added after the table if no earlier stage printed it.
                ExecuteReportStage(-1, simIndex, groupStats, betaHolds, summaryLines, sim, results, masterData, simData, masterGroups, estGroups, rulers, cells, layout)

                ReportWriter.WriteEmptyRow(layout)
                If sim.ShowDefs Then
                    layout.SectionStarted = 1
                    lineCount = 15
                    ReDim defLines(lineCount)
                    defLines(0) = "DEFINITIONS: "
                    defLines(1) = StringTable5.GetResourceId(1359175)
                    defLines(2) = StringTable5.GetResourceId(1359272)
                    defLines(3) = "   Actual Result Values:"
                    defLines(4) = "        mean                   =  Mean of the simulated variable data over N*runs for that variable. True value is 0."
                    defLines(5) = "                  of    Sd            =  Standard deviation.  Value of 1 indicates true value "
                    defLines(6) = StringTable5.GetResourceId(1360945)
                    defLines(7) = "                  means ('C' indicates pooled estimator) commensurate with the variances given in the M1column."
                    defLines(8) = StringTable5.GetResourceId(1361159)
                    defLines(9) = StringTable5.GetResourceId(1354296)
                    defLines(10) = "          H1 Alphas    =  Test value ."
                    defLines(11) = "         Alpha             =  Average of the individual H1 test values of that simulation."
                    defLines(12) = "        Avg Alpha        =  Average of the average Alphas for this variable for the num of sims."
                    defLines(13) = "        Avg Alpha        =  Smallest of the average of the H1 tests for this variable for the num of sims."


                    ChartHelpers.WrapTextLines(110, lineCount, defLines, layout)
                    ReportWriter.WriteEmptyRow(layout)
                End If

            ' Stages 7 and 1 are accepted but produce no output.
            Case 7

            Case 1

        End Select


    End Sub

End Module
End Namespace
