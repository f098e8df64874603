' Fills one entry of a caller-owned string array with a report line built from a grid and one of
' its value cells. The routine picks a template by reportKind and assembles it from strings
' returned by StringTable5. It then passes the growing line through
' FormattingHelpers.ReplaceWithFallback again and again, each time with a looked-up string and a
' value taken from the grid or the cell. Numbers become text through
' FormattingHelpers.FormatNumeric, using format entries from AppGlobals.LabelsB.
Namespace Charting
Partial Module Estimator
    ''' <summary>
    ''' The lines array must have an element at lineIndex whenever lineIndex is within grid.LastRow,
    ''' or the array access throws IndexOutOfRangeException.
    ''' </summary>
    Public Sub BuildReportLines(ByRef reportKind As Integer, ByRef lineIndex As Integer, ByRef reserved As Integer, ByRef sectionIndex As Integer, ByRef lines() As String, ByRef grid As Model2.Grid, ByRef cell As Model2.ValueCell)
        ' Rows past grid.LastRow are ignored, so the entry is left untouched.
        If lineIndex <= grid.LastRow Then
            ' Only kinds 0 and 1 are handled; any other value leaves the entry as it was.
            Select Case reportKind
                Case 0
                    ' Kind 0 assigns rather than appends, so anything already in the entry is
                    ' discarded before the four template pieces are joined.
                    lines(lineIndex) = StringTable5.GetResourceId(1423027)
                    lines(lineIndex) = lines(lineIndex) & StringTable5.GetResourceId(1343829)
                    lines(lineIndex) = lines(lineIndex) & StringTable5.GetResourceId(1423199)
                    lines(lineIndex) = lines(lineIndex) & StringTable5.GetResourceId(1343965)
                    ' For each of the three settings, a value of exactly 1 passes empty strings as
                    ' both the value and the third argument, while any other value passes two
                    ' looked-up strings.
                    If grid.FirstSetting = 1 Then
                        lines(lineIndex) = FormattingHelpers.ReplaceWithFallback(lines(lineIndex), StringTable5.GetResourceId(1343988), "", "")
                    Else
                        lines(lineIndex) = FormattingHelpers.ReplaceWithFallback(lines(lineIndex), StringTable5.GetResourceId(1343988), StringTable5.GetResourceId(1343999), StringTable5.GetResourceId(984866))
                    End If
                    If grid.SecondSetting = 1 Then
                        lines(lineIndex) = FormattingHelpers.ReplaceWithFallback(lines(lineIndex), StringTable5.GetResourceId(1423278), "", "")
                    Else
                        lines(lineIndex) = FormattingHelpers.ReplaceWithFallback(lines(lineIndex), StringTable5.GetResourceId(1423278), StringTable5.GetResourceId(1343999), StringTable5.GetResourceId(984866))
                    End If
                    If grid.ThirdSetting = 1 Then
                        lines(lineIndex) = FormattingHelpers.ReplaceWithFallback(lines(lineIndex), StringTable5.GetResourceId(1344002), "", "")
                    Else
                        lines(lineIndex) = FormattingHelpers.ReplaceWithFallback(lines(lineIndex), StringTable5.GetResourceId(1344002), StringTable5.GetResourceId(1343999), StringTable5.GetResourceId(984866))
                    End If

                    ' The settings are written as plain text, so a FourthSetting of 3 becomes "3".
                    lines(lineIndex) = FormattingHelpers.ReplaceWithFallback(lines(lineIndex), StringTable5.GetResourceId(1344020), Trim(CStr(grid.SecondSetting)), StringTable5.GetResourceId(984866))

                    lines(lineIndex) = FormattingHelpers.ReplaceWithFallback(lines(lineIndex), StringTable5.GetResourceId(1344011), Trim(CStr(grid.FirstSetting)), StringTable5.GetResourceId(984866))

                    lines(lineIndex) = FormattingHelpers.ReplaceWithFallback(lines(lineIndex), StringTable5.GetResourceId(1344020), Trim(CStr(grid.SecondSetting)), StringTable5.GetResourceId(984866))

                    lines(lineIndex) = FormattingHelpers.ReplaceWithFallback(lines(lineIndex), StringTable5.GetResourceId(321895), Trim(CStr(grid.FourthSetting)), StringTable5.GetResourceId(984866))
                    ' Mode 0 puts a looked-up string before the primary value and formats the
                    ' value with LabelsB(1); any other mode writes the raw number as text.
                    If grid.ValueFormatMode = 0 Then
                        lines(lineIndex) = FormattingHelpers.ReplaceWithFallback(lines(lineIndex), StringTable5.GetResourceId(323261), StringTable5.GetResourceId(1344029) & FormattingHelpers.FormatNumeric(cell.PrimaryValue, AppGlobals.LabelsB(1)), StringTable5.GetResourceId(984866))
                    Else
                        lines(lineIndex) = FormattingHelpers.ReplaceWithFallback(lines(lineIndex), StringTable5.GetResourceId(323261), Trim(CStr(cell.PrimaryValue)), StringTable5.GetResourceId(984866))
                    End If
                    lines(lineIndex) = FormattingHelpers.ReplaceWithFallback(lines(lineIndex), StringTable5.GetResourceId(984859), Trim(CStr(cell.SecondaryValue)), StringTable5.GetResourceId(984866))
                    lines(lineIndex) = FormattingHelpers.ReplaceWithFallback(lines(lineIndex), StringTable5.GetResourceId(1199449), Trim(CStr(grid.ThirdSetting)), StringTable5.GetResourceId(984866))

                Case 1
                    ' Kind 1 appends, so text already in the entry stays in front of the new
                    ' template.
                    lines(lineIndex) = lines(lineIndex) & StringTable5.GetResourceId(1344058)
                    lines(lineIndex) = lines(lineIndex) & StringTable5.GetResourceId(1423289)
                    lines(lineIndex) = lines(lineIndex) & StringTable5.GetResourceId(1423435)
                    ' The section position picks the text: with SectionCount 3, sectionIndex 3
                    ' takes this branch, 2 takes the not-two case below, and 1 takes the final
                    ' branch; with SectionCount 2, sectionIndex 1 gets its own string.
                    If sectionIndex = grid.SectionCount Then
                        lines(lineIndex) = FormattingHelpers.ReplaceWithFallback(lines(lineIndex), StringTable5.GetResourceId(1344234), StringTable5.GetResourceId(136506), StringTable5.GetResourceId(136506))
                    ElseIf sectionIndex = grid.SectionCount - 1 Then
                        If grid.SectionCount = 2 Then
                            lines(lineIndex) = FormattingHelpers.ReplaceWithFallback(lines(lineIndex), StringTable5.GetResourceId(1344234), StringTable5.GetResourceId(1204318), StringTable5.GetResourceId(136506))
                        Else
                            lines(lineIndex) = FormattingHelpers.ReplaceWithFallback(lines(lineIndex), StringTable5.GetResourceId(1344234), StringTable5.GetResourceId(1344243), StringTable5.GetResourceId(136506))
                        End If
                    Else
                        lines(lineIndex) = FormattingHelpers.ReplaceWithFallback(lines(lineIndex), StringTable5.GetResourceId(1344234), StringTable5.GetResourceId(55867), StringTable5.GetResourceId(136506))
                    End If

                    Dim x As String
                    ' grid.CurrentItem indexes both grid.ItemNames and cell.ItemPercentages, so it
                    ' must be valid for both arrays.
                    lines(lineIndex) = FormattingHelpers.ReplaceWithFallback(lines(lineIndex), StringTable5.GetResourceId(1344254), grid.ItemNames(grid.CurrentItem), StringTable5.GetResourceId(136506))
                    ' A value equal to AppGlobals.MinDoubleLimit yields an empty string; otherwise
                    ' the fraction is scaled by 100, so 0.125 is formatted from 12.5.
                    If cell.ItemPercentages(grid.CurrentItem) <> AppGlobals.MinDoubleLimit Then
                        x = FormattingHelpers.FormatNumeric(100 * cell.ItemPercentages(grid.CurrentItem), AppGlobals.LabelsB(0))
                    Else
                        x = ""
                    End If
                    lines(lineIndex) = FormattingHelpers.ReplaceWithFallback(lines(lineIndex), StringTable5.GetResourceId(988278), x, StringTable5.GetResourceId(984866))

                    ' The overall percentage follows the same empty-or-scaled rule.
                    If cell.OverallPercentage <> AppGlobals.MinDoubleLimit Then
                        x = FormattingHelpers.FormatNumeric(100 * cell.OverallPercentage, AppGlobals.LabelsB(0))
                    Else
                        x = ""
                    End If
                    lines(lineIndex) = FormattingHelpers.ReplaceWithFallback(lines(lineIndex), StringTable5.GetResourceId(321874), x, StringTable5.GetResourceId(984866))

                    ' Only a Direction of exactly 1 selects the first string; 0, -1 or any other
                    ' value selects the second.
                    If cell.Direction = 1 Then
                        lines(lineIndex) = FormattingHelpers.ReplaceWithFallback(lines(lineIndex), StringTable5.GetResourceId(985016), StringTable5.GetResourceId(1344263), StringTable5.GetResourceId(984866))
                    Else
                        lines(lineIndex) = FormattingHelpers.ReplaceWithFallback(lines(lineIndex), StringTable5.GetResourceId(985016), StringTable5.GetResourceId(1344284), StringTable5.GetResourceId(984866))
                    End If

                    lines(lineIndex) = FormattingHelpers.ReplaceWithFallback(lines(lineIndex), StringTable5.GetResourceId(322349), cell.Description, StringTable5.GetResourceId(984866))

                    ' The ratio is computed only for a positive divisor, so a zero or negative one
                    ' gives an empty value; Total 50 over Divisor 4 is formatted from 12.5.
                    If cell.Divisor > 0 Then
                        x = FormattingHelpers.FormatNumeric(cell.Total / cell.Divisor, AppGlobals.LabelsB(grid.RatioFormatIndex))
                    Else
                        x = ""
                    End If
                    lines(lineIndex) = FormattingHelpers.ReplaceWithFallback(lines(lineIndex), StringTable5.GetResourceId(1204727), x, StringTable5.GetResourceId(984866))

                    ' The total is always written, formatted with the entry at
                    ' grid.TotalFormatIndex, while the ratio uses grid.RatioFormatIndex.
                    x = FormattingHelpers.FormatNumeric(cell.Total, AppGlobals.LabelsB(grid.TotalFormatIndex))
                    lines(lineIndex) = FormattingHelpers.ReplaceWithFallback(lines(lineIndex), StringTable5.GetResourceId(993492), x, StringTable5.GetResourceId(984866))
            End Select
        End If
    End Sub
End Module
End Namespace
