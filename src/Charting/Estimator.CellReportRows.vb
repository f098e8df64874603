' Turns one cell of a three-dimensional result grid into a report row and hands it to ReportWriter
' for the layout passed in as frmMain. The integer type picks one of five column layouts: cases 1
' and 3 show tonnage, TIC and process-grade figures, case 2 shows mining grades and a begin–end
' range, and cases 4 and 5 show overburden, strip ratio and the range. Cases 3 and 5 share state
' with earlier calls through in_RecCriteria.strLast_Description, so the caller must pass cells in
' the order the rows should appear.
Namespace Charting
    Module Estimator
        ''' <summary>
        ''' The location, mine and stockpile IDs index the grid, and in_int_Grade_ID indexes the
        ''' per-grade arrays of that cell; case 2 ignores the grade ID. A type outside 1 to 5
        ''' matches no case, so nothing is written. Because in_RecCriteria is ByRef, the
        ''' strLast_Description write in cases 3 and 5 is visible to the caller and to the next
        ''' call.
        ''' </summary>
        Public Sub ExportCells(ByRef in_int_Type As Integer, ByRef in_int_Location_ID As Integer, ByRef in_int_Mine_ID As Integer, ByRef in_int_Stock_Pile_ID As Integer, ByRef in_int_Grade_ID As Integer, ByRef in_arrData(,,) As Model2.ValueCell, ByRef in_RecCriteria As Model2.Grid, ByRef frmMain As PassStructures.PlotLayout)
            ' Holds the row's cells as Object, so a cell can be a formatted string or a raw value.
            ' Slot 0 is never filled, and cells start at index 1.
            Dim Period_Variations() As Object

            ' Each case fills its own array and writes its own rows. Editing one case's columns
            ' leaves the other four unchanged.
            Select Case in_int_Type
                Case 1
                    ' The With block reads every unqualified member from the single selected cell.
                    ' A grid index outside the array bounds throws before anything is written.
                    With in_arrData(in_int_Location_ID, in_int_Mine_ID, in_int_Stock_Pile_ID)
                        ' Re-dimensioning without Preserve leaves every slot as Nothing. Any slot
                        ' the case does not assign is therefore passed to the writer as Nothing.
                        ReDim Period_Variations(11)

                        ' The first cell is the grade-type label, not the cell's own description.
                        ' Every row in this layout is therefore labelled by grade.
                        Period_Variations(1) = in_RecCriteria.carr_Type_Descriptions(in_int_Grade_ID)
                        Period_Variations(2) = FormattingHelpers.FormatNumeric(.carr_Period_ROM(in_int_Grade_ID), AppGlobals.LabelsB(in_RecCriteria.lngFormat_Tonnes))
                        ' When the period type is 0, the pre-grade ROM value is formatted with
                        ' LabelsB(1). For any other period type, it is stored unformatted and
                        ' passed on as is.
                        If in_RecCriteria.lngMiningPeriodType = 0 Then
                            Period_Variations(3) = FormattingHelpers.FormatNumeric(.Period_ROM_Before_Pit_Grade_Consideration, AppGlobals.LabelsB(1))
                        Else
                            Period_Variations(3) = .Period_ROM_Before_Pit_Grade_Consideration
                        End If
                        ' The mine-adjust percentage is passed on raw, with no FormatNumeric call.
                        Period_Variations(4) = .Period_Mine_Adjust_Percent
                        Period_Variations(5) = FormattingHelpers.FormatNumeric(in_RecCriteria.carr_Mine_Tonnes(in_int_Mine_ID), AppGlobals.LabelsB(in_RecCriteria.lngFormat_Grade))
                        Period_Variations(6) = FormattingHelpers.FormatNumeric(.TIC, AppGlobals.LabelsB(in_RecCriteria.lngFormat_Grade))
                        Period_Variations(7) = FormattingHelpers.FormatNumeric(.Process_Grade, AppGlobals.LabelsB(in_RecCriteria.lngFormat_TIC))
                        ' The guard skips the division when Process_Grade is zero or negative, and
                        ' slot 8 then stays Nothing. For example, TIC 10 with Process_Grade 2.5
                        ' gives 4 before formatting.
                        If .Process_Grade > 0.0# Then
                            Period_Variations(8) = FormattingHelpers.FormatNumeric(.TIC / .Process_Grade, AppGlobals.LabelsB(in_RecCriteria.lngFormat_Grade))
                        End If
                        Period_Variations(9) = FormattingHelpers.FormatNumeric(.TIC_Carried_Forward, AppGlobals.LabelsB(in_RecCriteria.lngFormat_Tonnes))
                        Period_Variations(10) = FormattingHelpers.FormatNumeric(.carr_Period_Grade(in_int_Grade_ID), AppGlobals.LabelsB(in_RecCriteria.lngFormat_Tonnes))

                        ' Rows deeper than lngMax_Level are built but never written.
                        If .Level <= in_RecCriteria.lngMax_Level Then
                            ' A label longer than 12 characters goes on its own line, and the
                            ' figures follow on a second row with an empty first cell. A
                            ' 15-character label, for instance, produces two writer calls. Each
                            ' value is paired with a flag: 0 for the label cell and 2 for every
                            ' other cell.
                            If Len(Period_Variations(1)) <= 12 Then
                                ReportWriter.InvokeLateCall(Period_Variations(1), 0, Period_Variations(2), 2, Period_Variations(3), 2, Period_Variations(4), 2, Period_Variations(5), 2, Period_Variations(6), 2, Period_Variations(7), 2, Period_Variations(8), 2, Period_Variations(9), 2, Period_Variations(10), 2, Period_Variations(11), 2, frmMain)
                            Else
                                ' The label line has to be written before the figures row so that
                                ' it appears above it.
                                ReportWriter.AppendText(Period_Variations(1), 0, frmMain)
                                ReportWriter.InvokeLateCall("", 0, Period_Variations(2), 2, Period_Variations(3), 2, Period_Variations(4), 2, Period_Variations(5), 2, Period_Variations(6), 2, Period_Variations(7), 2, Period_Variations(8), 2, Period_Variations(9), 2, Period_Variations(10), 2, Period_Variations(11), 2, frmMain)
                            End If
                        End If
                    End With

                ' This layout has nine cells and no lngMax_Level filter, so every cell passed in
                ' is written.
                Case 2
                    With in_arrData(in_int_Location_ID, in_int_Mine_ID, in_int_Stock_Pile_ID)
                        ReDim Period_Variations(11)

                        ' Cells at level 1 get their Code appended between two resource strings.
                        ' Other levels show the short description only.
                        Period_Variations(1) = .Short_Description
                        If .Level = 1 Then
                            Period_Variations(1) = Period_Variations(1) & StringTable5.GetResourceId(147461) & .Code & StringTable5.GetResourceId(55617)
                        End If
                        ' Every per-grade array in this case is read at index 1, whatever grade ID
                        ' was passed.
                        Period_Variations(2) = FormattingHelpers.FormatNumeric(.carr_Period_ROM(1), AppGlobals.LabelsB(in_RecCriteria.lngFormat_Tonnes))
                        Period_Variations(3) = FormattingHelpers.FormatNumeric(.TIC_Carried_Forward, AppGlobals.LabelsB(in_RecCriteria.lngFormat_Tonnes))
                        Period_Variations(4) = FormattingHelpers.FormatNumeric(.carr_Mining_Grade(1), AppGlobals.LabelsB(in_RecCriteria.lngFormat_TIC))
                        Period_Variations(5) = FormattingHelpers.FormatNumeric(.carr_Mining_TIC(1), AppGlobals.LabelsB(in_RecCriteria.lngFormat_TIC))
                        ' Begin and end are each formatted with LabelsB(0) and joined by a
                        ' resource-string separator into one cell.
                        Period_Variations(6) = FormattingHelpers.FormatNumeric(.carr_Begin(1), AppGlobals.LabelsB(0)) & StringTable5.GetResourceId(78962) & FormattingHelpers.FormatNumeric(.carr_End(1), AppGlobals.LabelsB(0))
                        Period_Variations(7) = FormattingHelpers.FormatNumeric(.Mining_Grade_ROM_Process_Pit, AppGlobals.LabelsB(in_RecCriteria.lngFormat_TIC))
                        Period_Variations(8) = FormattingHelpers.FormatNumeric(.Mining_Grade_ROM_Mining_Pit, AppGlobals.LabelsB(in_RecCriteria.lngFormat_TIC))
                        Period_Variations(9) = FormattingHelpers.FormatNumeric(.Mining_Grade_Strip_Length, AppGlobals.LabelsB(in_RecCriteria.lngFormat_TIC))

                        ' This case uses the configured limit lngStrLenAnnMsg instead of a fixed
                        ' 12 to decide whether the label needs its own line.
                        If Len(Period_Variations(1)) <= in_RecCriteria.lngStrLenAnnMsg Then
                            ReportWriter.InvokeLateCall(Period_Variations(1), 0, Period_Variations(2), 2, Period_Variations(3), 2, Period_Variations(4), 2, Period_Variations(5), 2, Period_Variations(6), 2, Period_Variations(7), 2, Period_Variations(8), 2, Period_Variations(9), 2, frmMain)
                        Else
                            ReportWriter.AppendText(Period_Variations(1), 0, frmMain)
                            ReportWriter.InvokeLateCall("", 0, Period_Variations(2), 2, Period_Variations(3), 2, Period_Variations(4), 2, Period_Variations(5), 2, Period_Variations(6), 2, Period_Variations(7), 2, Period_Variations(8), 2, Period_Variations(9), 2, frmMain)
                        End If
                    End With

                ' Case 3 is the case 1 layout with one extra leading cell for the description. The
                ' grade label moves to the second cell, and every later cell shifts right by one.
                Case 3
                    With in_arrData(in_int_Location_ID, in_int_Mine_ID, in_int_Stock_Pile_ID)
                        ReDim Period_Variations(11)

                        ' A description equal to the previous row's is blanked, so consecutive
                        ' rows for the same cell show it only once. For example, with two rows for
                        ' "North" in a row, the second row's first cell is "".
                        If .Short_Description = in_RecCriteria.strLast_Description Then
                            Period_Variations(1) = ""
                        Else
                            Period_Variations(1) = .Short_Description
                            ' The level-1 code suffix uses a different opening resource string
                            ' here than in case 2, but the same closing one.
                            If .Level = 1 Then
                                Period_Variations(1) = Period_Variations(1) & StringTable5.GetResourceId(55889) & .Code & StringTable5.GetResourceId(55617)
                            End If
                        End If
                        ' The stored description is updated before the level check. A row hidden
                        ' by lngMax_Level still blanks a matching description on the next row.
                        in_RecCriteria.strLast_Description = .Short_Description
                        Period_Variations(2) = in_RecCriteria.carr_Type_Descriptions(in_int_Grade_ID)
                        Period_Variations(3) = FormattingHelpers.FormatNumeric(.carr_Period_ROM(in_int_Grade_ID), AppGlobals.LabelsB(in_RecCriteria.lngFormat_Tonnes))
                        If in_RecCriteria.lngMiningPeriodType = 0 Then
                            Period_Variations(4) = FormattingHelpers.FormatNumeric(.Period_ROM_Before_Pit_Grade_Consideration, AppGlobals.LabelsB(1))
                        Else
                            Period_Variations(4) = .Period_ROM_Before_Pit_Grade_Consideration
                        End If
                        Period_Variations(5) = .Period_Mine_Adjust_Percent
                        Period_Variations(6) = FormattingHelpers.FormatNumeric(in_RecCriteria.carr_Mine_Tonnes(in_int_Mine_ID), AppGlobals.LabelsB(in_RecCriteria.lngFormat_Grade))
                        Period_Variations(7) = FormattingHelpers.FormatNumeric(.TIC, AppGlobals.LabelsB(in_RecCriteria.lngFormat_Grade))
                        Period_Variations(8) = FormattingHelpers.FormatNumeric(.Process_Grade, AppGlobals.LabelsB(in_RecCriteria.lngFormat_TIC))
                        ' The same zero guard applies as in case 1, but the ratio lands in slot 9
                        ' because of the shifted layout.
                        If .Process_Grade > 0.0# Then
                            Period_Variations(9) = FormattingHelpers.FormatNumeric(.TIC / .Process_Grade, AppGlobals.LabelsB(in_RecCriteria.lngFormat_Grade))
                        End If
                        Period_Variations(10) = FormattingHelpers.FormatNumeric(.TIC_Carried_Forward, AppGlobals.LabelsB(in_RecCriteria.lngFormat_Tonnes))
                        Period_Variations(11) = FormattingHelpers.FormatNumeric(.carr_Period_Grade(in_int_Grade_ID), AppGlobals.LabelsB(in_RecCriteria.lngFormat_Tonnes))

                        If .Level <= in_RecCriteria.lngMax_Level Then
                            ' In a two-row write, the description line and then the figures row go
                            ' out, and the grade label stays in the figures row's second cell.
                            If Len(Period_Variations(1)) <= in_RecCriteria.lngStrLenAnnMsg Then
                                ReportWriter.InvokeLateCall(Period_Variations(1), 0, Period_Variations(2), 2, Period_Variations(3), 2, Period_Variations(4), 2, Period_Variations(5), 2, Period_Variations(6), 2, Period_Variations(7), 2, Period_Variations(8), 2, Period_Variations(9), 2, Period_Variations(10), 2, Period_Variations(11), 2, frmMain)
                            Else
                                ReportWriter.AppendText(Period_Variations(1), 0, frmMain)
                                ReportWriter.InvokeLateCall("", 0, Period_Variations(2), 2, Period_Variations(3), 2, Period_Variations(4), 2, Period_Variations(5), 2, Period_Variations(6), 2, Period_Variations(7), 2, Period_Variations(8), 2, Period_Variations(9), 2, Period_Variations(10), 2, Period_Variations(11), 2, frmMain)
                            End If
                        End If
                    End With

                ' Case 4 keeps case 1's first five cells. It then replaces TIC, process grade and
                ' their ratio with overburden, strip ratio and the begin–end range, and keeps the
                ' TIC-carried-forward and period-grade cells at the end.
                Case 4
                    With in_arrData(in_int_Location_ID, in_int_Mine_ID, in_int_Stock_Pile_ID)
                        ReDim Period_Variations(11)

                        Period_Variations(1) = in_RecCriteria.carr_Type_Descriptions(in_int_Grade_ID)
                        Period_Variations(2) = FormattingHelpers.FormatNumeric(.carr_Period_ROM(in_int_Grade_ID), AppGlobals.LabelsB(in_RecCriteria.lngFormat_Tonnes))
                        If in_RecCriteria.lngMiningPeriodType = 0 Then
                            Period_Variations(3) = FormattingHelpers.FormatNumeric(.Period_ROM_Before_Pit_Grade_Consideration, AppGlobals.LabelsB(1))
                        Else
                            Period_Variations(3) = .Period_ROM_Before_Pit_Grade_Consideration
                        End If
                        Period_Variations(4) = .Period_Mine_Adjust_Percent
                        Period_Variations(5) = FormattingHelpers.FormatNumeric(in_RecCriteria.carr_Mine_Tonnes(in_int_Mine_ID), AppGlobals.LabelsB(in_RecCriteria.lngFormat_Grade))
                        ' The overburden, strip-ratio and range values here are read at the passed
                        ' grade ID, unlike case 2, which always reads index 1.
                        Period_Variations(6) = FormattingHelpers.FormatNumeric(.carr_Period_OB(in_int_Grade_ID), AppGlobals.LabelsB(in_RecCriteria.lngFormat_Tonnes))
                        Period_Variations(7) = FormattingHelpers.FormatNumeric(.carr_Period_Strip_Ratio(in_int_Grade_ID), AppGlobals.LabelsB(in_RecCriteria.lngFormat_Grade))
                        ' The range is built the same way as in case 2, with both ends formatted
                        ' using LabelsB(0) and the same separator resource.
                        Period_Variations(8) = FormattingHelpers.FormatNumeric(.carr_Begin(in_int_Grade_ID), AppGlobals.LabelsB(0)) & StringTable5.GetResourceId(78962) & FormattingHelpers.FormatNumeric(.carr_End(in_int_Grade_ID), AppGlobals.LabelsB(0))
                        Period_Variations(9) = FormattingHelpers.FormatNumeric(.TIC_Carried_Forward, AppGlobals.LabelsB(in_RecCriteria.lngFormat_Tonnes))
                        Period_Variations(10) = FormattingHelpers.FormatNumeric(.carr_Period_Grade(in_int_Grade_ID), AppGlobals.LabelsB(in_RecCriteria.lngFormat_Tonnes))

                        If .Level <= in_RecCriteria.lngMax_Level Then
                            ' Like case 1, this case compares the label against a fixed 12
                            ' characters rather than lngStrLenAnnMsg.
                            If Len(Period_Variations(1)) <= 12 Then
                                ReportWriter.InvokeLateCall(Period_Variations(1), 0, Period_Variations(2), 2, Period_Variations(3), 2, Period_Variations(4), 2, Period_Variations(5), 2, Period_Variations(6), 2, Period_Variations(7), 2, Period_Variations(8), 2, Period_Variations(9), 2, Period_Variations(10), 2, Period_Variations(11), 2, frmMain)
                            Else
                                ReportWriter.AppendText(Period_Variations(1), 0, frmMain)
                                ReportWriter.InvokeLateCall("", 0, Period_Variations(2), 2, Period_Variations(3), 2, Period_Variations(4), 2, Period_Variations(5), 2, Period_Variations(6), 2, Period_Variations(7), 2, Period_Variations(8), 2, Period_Variations(9), 2, Period_Variations(10), 2, Period_Variations(11), 2, frmMain)
                            End If
                        End If
                    End With

                ' Case 5 relates to case 4 as case 3 relates to case 1. A leading description cell
                ' is added, all later cells shift right by one, and all eleven slots are filled.
                Case 5
                    With in_arrData(in_int_Location_ID, in_int_Mine_ID, in_int_Stock_Pile_ID)
                        ReDim Period_Variations(11)

                        ' The repeated-description blanking here shares strLast_Description with
                        ' case 3. Mixing case 3 and case 5 rows in one sequence still suppresses a
                        ' repeated description across the switch.
                        If .Short_Description = in_RecCriteria.strLast_Description Then
                            Period_Variations(1) = ""
                        Else
                            Period_Variations(1) = .Short_Description
                            If .Level = 1 Then
                                Period_Variations(1) = Period_Variations(1) & StringTable5.GetResourceId(55889) & .Code & StringTable5.GetResourceId(55617)
                            End If
                        End If
                        ' Rows skipped by the level filter below still update this value.
                        in_RecCriteria.strLast_Description = .Short_Description
                        Period_Variations(2) = in_RecCriteria.carr_Type_Descriptions(in_int_Grade_ID)
                        Period_Variations(3) = FormattingHelpers.FormatNumeric(.carr_Period_ROM(in_int_Grade_ID), AppGlobals.LabelsB(in_RecCriteria.lngFormat_Tonnes))
                        If in_RecCriteria.lngMiningPeriodType = 0 Then
                            Period_Variations(4) = FormattingHelpers.FormatNumeric(.Period_ROM_Before_Pit_Grade_Consideration, AppGlobals.LabelsB(1))
                        Else
                            Period_Variations(4) = .Period_ROM_Before_Pit_Grade_Consideration
                        End If
                        Period_Variations(5) = .Period_Mine_Adjust_Percent
                        Period_Variations(6) = FormattingHelpers.FormatNumeric(in_RecCriteria.carr_Mine_Tonnes(in_int_Mine_ID), AppGlobals.LabelsB(in_RecCriteria.lngFormat_Grade))
                        Period_Variations(7) = FormattingHelpers.FormatNumeric(.carr_Period_OB(in_int_Grade_ID), AppGlobals.LabelsB(in_RecCriteria.lngFormat_Tonnes))
                        Period_Variations(8) = FormattingHelpers.FormatNumeric(.carr_Period_Strip_Ratio(in_int_Grade_ID), AppGlobals.LabelsB(in_RecCriteria.lngFormat_Grade))
                        ' The range cell sits in slot 9 here, one slot to the right of case 4,
                        ' because of the added description cell.
                        Period_Variations(9) = FormattingHelpers.FormatNumeric(.carr_Begin(in_int_Grade_ID), AppGlobals.LabelsB(0)) & StringTable5.GetResourceId(78962) & FormattingHelpers.FormatNumeric(.carr_End(in_int_Grade_ID), AppGlobals.LabelsB(0))
                        Period_Variations(10) = FormattingHelpers.FormatNumeric(.TIC_Carried_Forward, AppGlobals.LabelsB(in_RecCriteria.lngFormat_Tonnes))
                        Period_Variations(11) = FormattingHelpers.FormatNumeric(.carr_Period_Grade(in_int_Grade_ID), AppGlobals.LabelsB(in_RecCriteria.lngFormat_Tonnes))

                        ' The lngMax_Level filter works as in cases 1, 3 and 4. Only rows at or
                        ' above the configured depth reach the writer.
                        If .Level <= in_RecCriteria.lngMax_Level Then
                            ' The label-length check uses lngStrLenAnnMsg as in case 3. An
                            ' overlong or blanked description is handled the same way, and ""
                            ' always fits on a single row.
                            If Len(Period_Variations(1)) <= in_RecCriteria.lngStrLenAnnMsg Then
                                ReportWriter.InvokeLateCall(Period_Variations(1), 0, Period_Variations(2), 2, Period_Variations(3), 2, Period_Variations(4), 2, Period_Variations(5), 2, Period_Variations(6), 2, Period_Variations(7), 2, Period_Variations(8), 2, Period_Variations(9), 2, Period_Variations(10), 2, Period_Variations(11), 2, frmMain)
                            Else
                                ReportWriter.AppendText(Period_Variations(1), 0, frmMain)
                                ReportWriter.InvokeLateCall("", 0, Period_Variations(2), 2, Period_Variations(3), 2, Period_Variations(4), 2, Period_Variations(5), 2, Period_Variations(6), 2, Period_Variations(7), 2, Period_Variations(8), 2, Period_Variations(9), 2, Period_Variations(10), 2, Period_Variations(11), 2, frmMain)
                            End If
                        End If
                    End With
            End Select
        End Sub
    End Module
End Namespace
