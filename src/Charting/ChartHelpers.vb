' Defines the chart, grid, bin and layout structures that the charting code passes around, plus
' routines that fill label text, copy hold limits, and write wrapped text blocks into a report
' layout. The two text writers drive ReportWriter through a PlotLayout passed by reference. They
' also read and update the shared page cursor and margins in AppGlobals, so they assume that state
' describes the current page. Around each WriteReport call they save the margins, optionally zero
' them, and restore them, so the caller's margins come back unchanged. Item arrays are read from
' index 1, and the writers empty them after use.
Namespace Charting
Module ChartHelpers
    Public Structure SummaryStats
        Dim TickMajor1 As Double
        Dim TickMinor1 As Double
        Dim OffsetAbove As Double
        Dim WidthRow As Double
        Dim TopOfTitle As Double
        Dim IsDate As Integer
        Dim Start As Integer
        Dim nStartMin As Integer
        Dim Titles As PassStructures.TextSet
        Dim ScatterTotalHeight As Integer
    End Structure
    Public Structure ColumnOptions
        Dim PrimaryCount As Integer
        Dim SecondaryCount As Integer
        Dim TertiaryCount As Integer
        Dim PrimaryFormats() As Charting2.LineFormatStructure
        Dim SecondaryFormats() As Charting2.LineFormatStructure
        Dim TertiaryFormats() As Charting2.LineFormatStructure
    End Structure
    Public Structure ChartOptions
        Dim FillCount As Integer
        Dim AltFillCount As Integer
        Dim ExtraFillCount As Integer
        Dim Fills() As Charting2.FillStructure
        Dim AltFills() As Charting2.FillStructure
        Dim ExtraFills() As Charting2.FillStructure
    End Structure
    Public Structure ReportOptions
        Dim PrimaryCount As Integer
        Dim SecondaryCount As Integer
        Dim TertiaryCount As Integer
        Dim PrimaryFormats() As Charting2.SymbolStructure
        Dim SecondaryFormats() As Charting2.SymbolStructure
        Dim TertiaryFormats() As Charting2.SymbolStructure
    End Structure
    Public Structure PrintOptions
        Dim PrimaryCount As Integer
        Dim SecondaryCount As Integer
        Dim TertiaryCount As Integer
        Dim PrimaryFormats() As Charting2.GradientStructure
        Dim SecondaryFormats() As Charting2.GradientStructure
        Dim TertiaryFormats() As Charting2.GradientStructure
    End Structure
    Public Structure GridOptions
        Dim LastColor1 As System.Drawing.Color
        Dim LastColor2 As System.Drawing.Color
        Dim ColorCount As Integer
        Dim SecondaryCount As Integer
        Dim TertiaryCount As Integer
        Dim ArgbColors() As Integer
        Dim SecondaryFormats() As Integer
        Dim TertiaryFormats() As Integer
        Dim BackColor As System.Drawing.Color
        Dim BackgroundColor As System.Drawing.Color
        Dim BodyBackColor As System.Drawing.Color
        Dim PlotAreaColor As System.Drawing.Color
        Dim ReportBackColor As System.Drawing.Color
        Dim PanelBackColor As System.Drawing.Color
        Dim FormBackColor As System.Drawing.Color
        Dim DefaultDialogBackColor As System.Drawing.Color
        Dim Dsd_Grey As System.Drawing.Color
        Dim white As System.Drawing.Color
        Dim SwatchWidth As Integer
        Dim SwatchHeight As Integer
    End Structure
    Public Structure ValueSeries
        Dim CountY As Double
        Dim Scales As String
        Dim IndivData() As ChartHelpers.StatisticsBlock
    End Structure
    Public Structure PaletteSlot
        Dim TextIndex As Integer
        Dim DeleteIndex As Integer
        Dim Axis As Short
        Dim Scale As String
    End Structure
    Public Structure FitContext
        Dim XValue As Double
        Dim NumPoints As Integer
        Dim Degree As Integer
        Dim NumNeighbors As Integer
        Dim NumOutput As Integer
        Dim SpanFraction As Double
        Dim XMin As Double
        Dim XMax As Double
        Dim RobustIterations As Integer
    End Structure
    Public Structure ChartDefinition
        Dim BinType As ChartHelpers.BinCollection
        Dim Count As Double
        Dim Jitter() As LinearModelTypes.PairedValues
        Dim LinesLogLevels As String
        Dim LinesLevels As String
        Dim LinesLogStep As Double
        Dim UnitsAbove() As LinearModelTypes.PairedValues
        Dim XSum As Double
        Dim YSum As Double
        Dim IndivData As ChartHelpers.StatisticsBlock
    End Structure
    Public Structure BinCollection
        Dim Bins() As ChartHelpers.BinDataType
    End Structure

    Public Structure ExportOptions
        Dim IconCount As Integer
        Dim DashPatterns() As ChartHelpers.DashPatternEntry
    End Structure
    Public Structure DashPatternEntry
        Dim Nodes As Integer
        Dim X() As Single
    End Structure
    ''' <summary>
    ''' This is the only structure in the module marked Serializable, so bins can go through .NET
    ''' serialization while the other structures cannot.
    ''' </summary>
    <Serializable()> Public Structure BinDataType
        Dim Count As Double
        Dim Cum As Double
        Dim Lower As Double
        Dim Midpoint As Double
        Dim Upper As Double
        Dim GroupCum As Double
        Dim GroupCumBefore As Double
    End Structure
    Public Structure Outcome
        Dim MaxActive As Integer
        Dim MinActive As Integer
        Dim ZoomInactive As Integer
    End Structure

    Public Structure StatisticsBlock
        Dim Means() As Double
        Dim Probabilities() As Double
        Dim NRows As Integer
        Dim NCols As Integer
        Dim Total As Double
        Dim Variances() As Double
        Dim Values() As Double
    End Structure
    Public Structure PointValue
        Dim Count As Double
        Dim Label As String
        Dim Seed As Integer
        Dim Values() As Double
    End Structure
    Public Structure PlotOptions
        ''' <summary>
        ''' These tick sizes are counted in rows, so a value of 2 here means every second row, not
        ''' two scale units.
        ''' </summary>
        Dim TickMajor1 As Double                ' IN ROW dimension, not Scale units. Moved from SummaryStats structure 
        Dim TickMinor1 As Double                ' IN ROW dimension, not Scale units. Moved from SummaryStats structure 
        Dim HeaderText As String
        Dim HeaderCount As Integer
        Dim RowLabels() As String
        Dim ColumnLabels() As String
        Dim ColumnWidth As Double
        Dim ColumnCount As Integer
        Dim RowHeight As Double
        Dim RowCount As Integer
        Dim FirstRow As Integer
        Dim LastRow As Integer
        Dim CurrentRow As Integer
        Dim FirstColumn As Integer
        Dim LastColumn As Integer
        Dim nStartMin As Integer
        Dim GroupCount As Integer
        Dim CurrentCount As Integer
        ''' <summary>
        ''' Fonts and colors here are Integer codes, unlike GridOptions, which holds
        ''' System.Drawing.Color values.
        ''' </summary>
        Dim HeaderFont As Integer
        Dim HeaderColor As Integer
        Dim GroupNameFont As Integer
        Dim GroupNameColor As Integer
        Dim GroupLabelFont As Integer
        Dim GroupLabelColor As Integer                      ' The fonts and colors for the col headers, group names, and group labels. 
        ' To keep commands that change PS fonts and colors from affecting GC, need to set
        ' in Spreadsheet call
        Dim CrossTabCount As Integer                     ' If have crosstabs, keep the column counts of the selected variables
        Dim Factors() As PassStructures.FactorType
        Dim FactorCount As Integer
        Dim MaxColors As Integer     ' Max number of colors specified in user's color array
        Dim UserValues() As SpreadDefaults.ValueType
        Dim ValueLabels() As String
    End Structure
#Region "Utilty.Rest"
    ''' <summary>
    ''' Sets TextLine.Text from Value, then replaces two looked-up search strings per slot with
    ''' Text1 through Text5. Only slots with non-empty text take part.
    ''' </summary>
    Public Sub FormatLabelText(ByRef TextLine As Charting2.TextLineStructure, ByRef Value As Object, ByRef Texts As PassStructures.TextSet)
        Dim NoValue As Boolean

        NoValue = IsDBNull(Value)
        ' A DBNull value leaves TextLine.Text exactly as it came in, with no substitution at all.
        If NoValue Then GoTo SkipText
        ' Value is an Object, so this relies on late-bound conversion to String.
        TextLine.Text = Value
        ' Len is used as a truth value here: any non-zero length counts as True, and an empty slot
        ' skips both of its replacements.
        If Len(Texts.Text1) Then
            TextLine.Text = FormattingHelpers.ReplaceWithCompareMode(1, TextLine.Text, StringTable5.GetResourceId(323311), Texts.Text1)
            TextLine.Text = FormattingHelpers.ReplaceWithCompareMode(1, TextLine.Text, StringTable5.GetResourceId(322381), Texts.Text1)
        End If
        ' Slots are processed in order from 1 to 5. If Text1 itself contains a Text2 search
        ' string, that string is replaced again in this later step.
        If Len(Texts.Text2) Then
            TextLine.Text = FormattingHelpers.ReplaceWithCompareMode(1, TextLine.Text, StringTable5.GetResourceId(323318), Texts.Text2)
            TextLine.Text = FormattingHelpers.ReplaceWithCompareMode(1, TextLine.Text, StringTable5.GetResourceId(322374), Texts.Text2)
        End If
        If Len(Texts.Text3) Then
            TextLine.Text = FormattingHelpers.ReplaceWithCompareMode(1, TextLine.Text, StringTable5.GetResourceId(323247), Texts.Text3)
            TextLine.Text = FormattingHelpers.ReplaceWithCompareMode(1, TextLine.Text, StringTable5.GetResourceId(322367), Texts.Text3)
        End If
        If Len(Texts.Text4) Then
            TextLine.Text = FormattingHelpers.ReplaceWithCompareMode(1, TextLine.Text, StringTable5.GetResourceId(323254), Texts.Text4)
            TextLine.Text = FormattingHelpers.ReplaceWithCompareMode(1, TextLine.Text, StringTable5.GetResourceId(323261), Texts.Text4)
        End If
        If Len(Texts.Text5) Then
            TextLine.Text = FormattingHelpers.ReplaceWithCompareMode(1, TextLine.Text, StringTable5.GetResourceId(323325), Texts.Text5)
            TextLine.Text = FormattingHelpers.ReplaceWithCompareMode(1, TextLine.Text, StringTable5.GetResourceId(323332), Texts.Text5)
        End If
SkipText:
    End Sub
#End Region

    ''' <summary>
    ''' Copies hold limits from Ref into GD. A non-empty MinHold or MaxHold switches the matching
    ''' limit on and stores its normalized value. An empty one only clears the flag and leaves GD's
    ''' earlier minimum or maximum in place.
    ''' </summary>
    Public Sub ApplyHoldLimits(ByRef GD As SpreadDefaults.GetValueSelectType, ByRef Ref As Charting2.RefStructure)               ' gets ValueSelect/Refertence lines
        If Len(Ref.MinHold) Then
            GD.minactive = True
            GD.minimum = SpecialFunctions.NormalizeNumericString(Ref.MinHold)
        Else
            GD.minactive = False
        End If
        If Len(Ref.MaxHold) Then
            GD.maxactive = True
            GD.maximum = SpecialFunctions.NormalizeNumericString(Ref.MaxHold)
        Else
            GD.maxactive = False
        End If
    End Sub
    ''' <summary>
    ''' Writes Items(0) as a title, then the word-wrapped text of Items(1) to Items(Max2), and
    ''' finally empties Items. The array must have indices 0 through Max2.
    ''' </summary>
    Public Sub WrapTextLines(ByRef nItems As Integer, ByRef Max2 As Integer, ByRef Items() As String, ByRef ts As PassStructures.PlotLayout)
        Dim Words() As String
        Dim Save1 As Integer
        Dim WordCount As Integer
        Dim i As Integer
        Dim Len1 As Integer, Save1Width As Integer, Len2 As Integer

        ' When Max2 is below 1, nothing is written and Items is not cleared.
        If Max2 < 1 Then GoTo Done
        Len1 = 0
        ' The first pass only totals the wrapped line count so that the page-space check can run
        ' before any output. Blank and whitespace-only items are skipped.
        For i = 1 To Max2
            If Len(Trim(Items(i))) Then
                FormattingHelpers.WrapWordsWithContinuation(nItems, Items(i), WordCount, Words)
                Len1 = Len1 + WordCount
            End If
        Next i
        ' The total is checked against the page limit before writing. For example, two items
        ' wrapping to 3 and 2 lines give Len1 = 5, and with the cursor at 58 and a limit of 60, 63
        ' > 60 takes this branch.
        If AppGlobals.ProcessData.CursorPosition + Len1 > AppGlobals.ProcessData.PageLimit Then                                 ' if are asking for more space than is available . . .
            AppGlobals.ProcessData.CursorPosition = AppGlobals.ProcessData.PageLimit + Len1
            Save1 = AppGlobals.MarginLeft                                                      ' Save current left free space
            Save1Width = AppGlobals.MarginTop
            AppGlobals.MarginLeft = 0
            AppGlobals.MarginTop = 0
            ' WriteReport runs with both margins zeroed. They are restored straight after, so
            ' later output keeps the caller's margins.
            ReportWriter.WriteReport(ts)                                                              ' Prepare
            AppGlobals.MarginTop = Save1Width
            AppGlobals.MarginLeft = Save1
        End If
        ' The scroll directions are set to 1 only while the title row is written, then reset to 0
        ' for the body text.
        ReportWriter.SetScrollDirections(ts, 1, 1)
        ReportWriter.WriteEmptyRow(ts)
        ReportWriter.AppendTextAndReset(Items(0), 0, ts)                                                ' Write out the group title
        ReportWriter.SetScrollDirections(ts, 0, 0)

        ' The second pass wraps each item again, because Words holds only the result for the most
        ' recent item.
        For i = 1 To Max2
            If Len(Trim(Items(i))) Then
                FormattingHelpers.WrapWordsWithContinuation(nItems, Items(i), WordCount, Words)
                For Len2 = 1 To WordCount                                                         ' Go through all possible items
                    ReportWriter.AppendText(Words(Len2), 0, ts)
                Next Len2
            End If
        Next i
        ' A ReDim without Preserve leaves a single empty element, so the caller's items are
        ' consumed.
        ReDim Items(0)
Done:
    End Sub
    ''' <summary>
    ''' Writes Items(1) to Items(nWords), each wrapped at width 95. A heading built from Ruler,
    ''' Active and Comma is emitted before the first item and again whenever the page is nearly
    ''' full. Each item slot is blanked after it is written.
    ''' </summary>
    Public Sub RenderRulerText(ByRef nItems As Integer, ByRef Comma As String, ByRef ClearMargins As Integer, ByRef LabelWidth As Integer, ByRef Items() As String, ByRef nWords As Integer, ByRef RowStarted As Integer, ByRef Ruler As PassStructures.RulerType, ByRef Active As String, ByRef Output As PassStructures.PlotLayout)
        Dim WordArray() As String
        Dim SaveLeft As Integer
        Dim SaveTop As Integer
        Dim i As Integer, j As Integer, Ct As Integer

        ' SectionStarted stays 1 whenever nWords > 0. It is cleared only when there were no words at
        ' all.
        Output.SectionStarted = 1
        If nWords > 0 Then
            ' The increment is set to the label width plus 5.
            AppGlobals.ProcessData.Increment = LabelWidth + 5
            If AppGlobals.ProcessData.CursorPosition + LabelWidth > AppGlobals.ProcessData.PageLimit Then
                RowStarted = 0
            End If
            ReportWriter.ApplyTabStops(Ruler, Output)                                                      ' Start new row . . .
            RowStarted = 0
            For i = 1 To nWords
                ' RowStarted 0 means the heading must be written before the next item. It is set
                ' to 1 once written, so later items follow without repeating it.
                Select Case RowStarted
                    Case 0                          ' Put the label in if it will fit . . .
                        Output.Ruler = Ruler
                        Output.PageTitle.Line1a = Active
                        SaveLeft = AppGlobals.MarginLeft
                        SaveTop = AppGlobals.MarginTop
                        ' The margins are zeroed only when ClearMargins is non-zero. Either way
                        ' they are restored after WriteReport.
                        If ClearMargins <> 0 Then
                            AppGlobals.MarginLeft = 0
                            AppGlobals.MarginTop = 0
                        End If
                        ReportWriter.WriteReport(Output)                                        ' Prepare
                        AppGlobals.MarginLeft = SaveLeft         ' Restore current left free space
                        AppGlobals.MarginTop = SaveTop
                        ReportWriter.SetScrollDirections(Output, 1, 1)
                        ' Comma is written on its own row only when it is non-empty. It uses
                        ' scroll directions 1, which are reset to 0 before the item text.
                        If Len(Comma) Then
                            ReportWriter.WriteEmptyRow(Output)
                            ReportWriter.AppendTextAndReset(Comma, 0, Output)
                        End If        '  puts comma, but after resetting alignment to normal
                        ReportWriter.SetScrollDirections(Output, 0, 0)
                        RowStarted = 1
                End Select
                ' The fixed width 95 applies to every item, whatever LabelWidth is. Empty wrapped
                ' pieces are not appended.
                FormattingHelpers.WrapWords(95, Items(i), Ct, WordArray)
                For j = 1 To Ct
                    If Len(WordArray(j)) Then ReportWriter.AppendText(WordArray(j), 0, Output)                                '  Write out the words in a multi-word long label . . 
                Next
                ' When nItems is 1, a blank row follows every item.
                If nItems = 1 Then
                    ReportWriter.WriteEmptyRow(Output)
                End If
                ' Each slot is blanked once written, so the caller's array is left empty in
                ' positions 1 to nWords.
                Items(i) = ""

                ' When fewer than 4 units of space remain, the heading is repeated before the next
                ' item. For example, with the cursor at 57 and a limit of 60, 61 > 60 resets
                ' RowStarted.
                If AppGlobals.ProcessData.CursorPosition + 4 > AppGlobals.ProcessData.PageLimit Then
                    RowStarted = 0
                End If
            Next
        End If
        If nWords = 0 Then                                                                                                  ' We did not write on this line -- erase it
            Output.SectionStarted = 0
        End If
    End Sub
End Module
End Namespace
