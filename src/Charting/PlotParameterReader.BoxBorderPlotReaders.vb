' Rebuilds four chart plot settings structures (box plot, bordering box plot, bordering dot plot
' and bordering density trace) from one line of delimited text each, with one public routine per
' structure. Each routine uses TextUtilities.SplitByString to cut the text into Numbers on a
' delimiter resource string of its own. It then compares the returned count against a cutoff for
' that plot type. Above the cutoff, a running index walks from 1 upward and assigns each piece to
' a member in a fixed positional order. Scalar pieces pass through RenderHelpers.ParseDoubleOrZero
' and CInt or CDbl, while compound pieces are handed to the module's other parsers to fill nested
' members. At or below the cutoff the structure is reset instead, either in place for the box plot
' or through a ChartRenderer initialiser for the bordering types; the four routines do not call
' each other.
Option Strict Off
Option Explicit On

Imports RENLEVO1
Imports RENLEVO
Imports TXTextControl
Imports VB = Microsoft.VisualBasic
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model

Namespace Charting
Partial Module PlotParameterReader
    ''' <summary>
    ''' Fills the caller's box plot structure from one delimited line. The parse branch reads
    ''' Numbers(1) through Numbers(37), which is 37 positional fields, so the cutoff of 36 below
    ''' sends any count of 36 or less to the reset branch.
    ''' </summary>
    Public Sub LoadBoxPlot(ByRef text As String, ByRef plot As Charting2.BoxPlotType)

        Dim count As Integer
        Dim index As Integer
        Dim Numbers(0) As String


        ' Numbers(0) is given a resource string before the split, but the field reads below start
        ' at index 1 and never use it as a field.
        Numbers(0) = StringTable5.GetResourceId(2779)

        ' The box plot splits on its own resource-string delimiter. Only the returned count is
        ' tested afterwards to choose between resetting and parsing.
        count = TextUtilities.SplitByString(text, StringTable5.GetResourceId(1448869), Numbers)

        Select Case count

            ' Reset branch: every scalar member is set to zero, and every compound member is
            ' rebuilt by passing its nested parser the same fixed resource string. As a result, a
            ' short line gives the same structure whatever text it held.
            Case Is <= 36
                plot.Version = 0
                plot.Active = 0
                DeserializeAdjacentValueLine(StringTable5.GetResourceId(80413), plot.AdjValue)
                DeserializeBarWidth(StringTable5.GetResourceId(80413), plot.Barwidth)
                plot.BorderColor = 0
                plot.Bottom = 0
                plot.BoxWidth = 0
                ReadBrushSettings(StringTable5.GetResourceId(80413), plot.Brsh)
                plot.Factor1 = 0
                plot.Factor2 = 0
                ParseLineGroups(StringTable5.GetResourceId(80413), plot.Fence)
                ReadFillSettings(StringTable5.GetResourceId(80413), plot.Fill)
                ReadFiveNumberSummarySettings(StringTable5.GetResourceId(80413), plot.Fns)
                plot.LeftEdge = 0
                plot.LineWidth = 0
                ParseSymbolType(StringTable5.GetResourceId(80413), plot.Median)
                ReadSymbolSettings(StringTable5.GetResourceId(80413), plot.MedianSym)
                plot.N = 0
                plot.Orientation = 0
                plot.Outliers = 0
                DeserializeActiveLine(StringTable5.GetResourceId(80413), plot.Outlier)
                ParseSymbolType(StringTable5.GetResourceId(80413), plot.OutMild)
                ReadSymbolSettings(StringTable5.GetResourceId(80413), plot.OutMildSym)
                ParseSymbolType(StringTable5.GetResourceId(80413), plot.OutSevere)
                ReadSymbolSettings(StringTable5.GetResourceId(80413), plot.OutSevereSym)
                ParseSymbolType(StringTable5.GetResourceId(80413), plot.Out)
                ReadSymbolSettings(StringTable5.GetResourceId(80413), plot.OutSym)
                ParsePen(StringTable5.GetResourceId(80413), plot.PN)
                plot.Position = 0
                plot.Pt25 = 0
                plot.Pt50 = 0
                plot.Pt75 = 0
                DeserializeActiveLine(StringTable5.GetResourceId(80413), plot.RefLine)
                plot.ExtraLines = 0
                plot.RightEdge = 0
                plot.Shape = 0
                plot.Top = 0

            ' Parse branch: the text had enough pieces, so each member is taken from its own
            ' position.
            Case Else

                ' The index is raised before every read, so the first field comes from Numbers(1)
                ' and Top, the last, from Numbers(37). Adding or removing one read shifts every
                ' later member by one place, so this order must match the order the text was
                ' written in.
                index = 0
                index = index + 1
                ' Scalars go through ParseDoubleOrZero and then CInt, which rounds half to even: a
                ' piece parsed as 2.5 becomes 2 and 3.5 becomes 4. A value outside the Integer
                ' range raises an OverflowException.
                plot.Version = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                plot.Active = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                ' Compound members are not split here. The single piece at this index goes to the
                ' matching module parser together with the member it fills.
                DeserializeAdjacentValueLine(Numbers(index), plot.AdjValue)
                index = index + 1
                DeserializeBarWidth(Numbers(index), plot.Barwidth)
                index = index + 1
                plot.BorderColor = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                plot.Bottom = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                plot.BoxWidth = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                ReadBrushSettings(Numbers(index), plot.Brsh)
                index = index + 1
                ' Factor1 and Factor2 use CDbl instead of CInt, so a piece of 1.5 keeps its
                ' fraction instead of rounding to 2.
                plot.Factor1 = CDbl(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                plot.Factor2 = CDbl(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                ParseLineGroups(Numbers(index), plot.Fence)
                index = index + 1
                ReadFillSettings(Numbers(index), plot.Fill)
                index = index + 1
                ReadFiveNumberSummarySettings(Numbers(index), plot.Fns)
                index = index + 1
                plot.LeftEdge = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                plot.LineWidth = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                ' Median and each outlier class occupy two consecutive indices: ParseSymbolType
                ' takes the first piece and ReadSymbolSettings the next. For the median these are
                ' indices 16 and 17.
                ParseSymbolType(Numbers(index), plot.Median)
                index = index + 1
                ReadSymbolSettings(Numbers(index), plot.MedianSym)
                index = index + 1
                plot.N = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                plot.Orientation = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                plot.Outliers = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                DeserializeActiveLine(Numbers(index), plot.Outlier)
                index = index + 1
                ' OutMild, OutSevere and Out repeat the same two-piece pattern at indices 22 to
                ' 27, each followed by its symbol settings.
                ParseSymbolType(Numbers(index), plot.OutMild)
                index = index + 1
                ReadSymbolSettings(Numbers(index), plot.OutMildSym)
                index = index + 1
                ParseSymbolType(Numbers(index), plot.OutSevere)
                index = index + 1
                ReadSymbolSettings(Numbers(index), plot.OutSevereSym)
                index = index + 1
                ParseSymbolType(Numbers(index), plot.Out)
                index = index + 1
                ReadSymbolSettings(Numbers(index), plot.OutSym)
                index = index + 1
                ParsePen(Numbers(index), plot.PN)
                index = index + 1
                plot.Position = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                ' Pt25, Pt50 and Pt75 are rounded to integers like the other CInt scalars, so any
                ' fractional part in these pieces is not kept.
                plot.Pt25 = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                plot.Pt50 = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                plot.Pt75 = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                DeserializeActiveLine(Numbers(index), plot.RefLine)
                index = index + 1
                plot.ExtraLines = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                plot.RightEdge = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                plot.Shape = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                ' Top, at index 37, is the last field read. Pieces after it are left unread.
                plot.Top = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))

        End Select

    End Sub
    ''' <summary>
    ''' Fills a bordering box plot structure from text split on its own delimiter. The parse branch
    ''' reads Numbers(1) through Numbers(41), so the cutoff is 40. At or below it, the whole
    ''' structure is handed to ChartRenderer.InitBoxPlotDefaults and the split pieces are not used.
    ''' </summary>
    Public Sub LoadBorderBoxPlot(ByRef text As String, ByRef plot As Charting2.BorderBoxPlotType)

        Dim count As Integer
        Dim index As Integer
        Dim Numbers(0) As String


        Numbers(0) = StringTable5.GetResourceId(2779)

        count = TextUtilities.SplitByString(text, StringTable5.GetResourceId(1448829), Numbers)

        Select Case count

            Case Is <= 40
                ' Unlike LoadBoxPlot, this reset is not written out member by member here. The
                ' values a short line produces are decided by ChartRenderer.InitBoxPlotDefaults.
                ChartRenderer.InitBoxPlotDefaults(1, plot)

            Case Else

                index = 0
                index = index + 1
                plot.Version = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                plot.Active = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                ' Fence, box frame, median and plot frame each take a line-group piece followed by
                ' an add-ends piece, read with ParseLineGroups and then ParseLineAddEnds. They sit
                ' at indices 3–4, 9–10, 16–17 and 27–28.
                ParseLineGroups(Numbers(index), plot.Fence)
                index = index + 1
                ParseLineAddEnds(Numbers(index), plot.FenceAddEnds)
                index = index + 1
                ' Fence, box fill, box frame and median each carry a color source read right after
                ' their own settings.
                plot.FenceColorSource = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                ReadFillSettings(Numbers(index), plot.BoxFill)
                index = index + 1
                plot.BoxFillColorSource = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                plot.BoxFillTransparency = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                ParseLineGroups(Numbers(index), plot.BoxFrame)
                index = index + 1
                ParseLineAddEnds(Numbers(index), plot.BoxFrameAddEnds)
                index = index + 1
                plot.BoxFrameColorSource = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                plot.GroupType = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                plot.MarginBetween = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                plot.MarginInside = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                plot.MarginOutside = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                ParseLineGroups(Numbers(index), plot.Median)
                index = index + 1
                ParseLineAddEnds(Numbers(index), plot.MedianAddEnds)
                index = index + 1
                plot.MedianColorSource = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                ' The two fence multipliers are the only CDbl scalars in this routine, so a value
                ' such as 1.5 stays 1.5 where CInt would give 2.
                plot.MultInnerFence = CDbl(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                plot.MultOuterFence = CDbl(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                ' Outlier settings alternate between the plain and the Sev form at indices 21 to
                ' 26: color, size and transparency each appear first plain and then severe.
                plot.OutColor = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                plot.OutColorSev = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                plot.OutSize = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                plot.OutSizeSev = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                plot.OutTransparency = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                plot.OutTransparencySev = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                ParseLineGroups(Numbers(index), plot.PlotFrame)
                index = index + 1
                ParseLineAddEnds(Numbers(index), plot.PlotFrameAddEnds)
                index = index + 1
                ' PlotFill is read with ReadFillSettings and followed by its transparency at index
                ' 30, mirroring the box fill pair at indices 6 to 8.
                ReadFillSettings(Numbers(index), plot.PlotFill)
                index = index + 1
                plot.PlotFillTransparency = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                plot.Position = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                ' The eight Show members at indices 32 to 39 are stored as rounded integers like
                ' every other CInt scalar here.
                plot.ShowFence = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                plot.ShowBoxFill = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                plot.ShowBoxFrame = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                plot.ShowMedian = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                plot.ShowOutliers = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                plot.ShowOutliersSev = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                plot.ShowPlotFrame = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                plot.ShowPlotFill = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                plot.VertHort = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                ' BoxWidth is read last, at index 41, after VertHort. This is why the cutoff sits
                ' one lower at 40.
                plot.BoxWidth = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))

        End Select

    End Sub
    ''' <summary>
    ''' Fills a bordering dot plot structure. Twenty fields are read, Numbers(1) through
    ''' Numbers(20), and a count of 19 or less resets the structure through
    ''' ChartRenderer.InitDotPlotDefaults instead.
    ''' </summary>
    Public Sub LoadBorderDotPlot(ByRef text As String, ByRef plot As Charting2.BorderDotPlotType)

        Dim count As Integer
        Dim index As Integer
        Dim Numbers(0) As String


        Numbers(0) = StringTable5.GetResourceId(2779)

        ' This plot type has its own delimiter resource string, different from the three other
        ' routines in this module.
        count = TextUtilities.SplitByString(text, StringTable5.GetResourceId(1448838), Numbers)

        Select Case count

            Case Is <= 19
                ChartRenderer.InitDotPlotDefaults(1, plot)

            Case Else

                index = 0
                index = index + 1
                plot.Version = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                plot.Active = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                plot.DotColorSource = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                ' Two fill settings are read: DotFill at index 4, followed by DotTransparency at
                ' 5, and Fill at index 8, followed by FillTransparency at 9.
                ReadFillSettings(Numbers(index), plot.DotFill)
                index = index + 1
                plot.DotTransparency = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                plot.DotSize = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                plot.DotStyle = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                ReadFillSettings(Numbers(index), plot.Fill)
                index = index + 1
                plot.FillTransparency = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                ' The frame uses the same line-group then add-ends pair as the bordering box plot,
                ' here at indices 10 and 11.
                ParseLineGroups(Numbers(index), plot.Frame)
                index = index + 1
                ParseLineAddEnds(Numbers(index), plot.FrameAddEnds)
                index = index + 1
                plot.GroupType = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                plot.MarginInside = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                plot.MarginOutside = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                plot.Position = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                plot.ShowFill = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                plot.ShowFrame = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                ' Space, VertHort and Width close the record at indices 18 to 20. Unlike the
                ' bordering box plot, this routine has no CDbl members, so every scalar is rounded
                ' to an integer.
                plot.Space = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                plot.VertHort = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                ' Width, at index 20, is the last field. Anything after it in the text is not
                ' read.
                plot.Width = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))

        End Select

    End Sub
    ''' <summary>
    ''' Fills a bordering density trace structure from delimited text by reading 27 positional
    ''' fields, with the reset path going through ChartRenderer.InitDensityTraceDefaults.
    ''' </summary>
    Public Sub LoadBorderDTrace(ByRef text As String, ByRef plot As Charting2.BorderDTraceType)

        Dim count As Integer
        Dim index As Integer
        Dim Numbers(0) As String


        Numbers(0) = StringTable5.GetResourceId(2779)

        count = TextUtilities.SplitByString(text, StringTable5.GetResourceId(1448849), Numbers)

        Select Case count

            ' The cutoff here is 26, one less than the 27 fields read, just as the bordering box
            ' and dot plots use 40 and 19. A line too short for every field falls back to defaults.
            Case Is <= 26
                ChartRenderer.InitDensityTraceDefaults(1, plot)

            Case Else

                index = 0
                index = index + 1
                plot.Version = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                plot.Active = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                ' DTFrame at indices 3 and 4 and PlotFrame at 15 and 16 both use the line-group
                ' plus add-ends pair. Each pair is followed by its fill and then that fill's
                ' transparency.
                ParseLineGroups(Numbers(index), plot.DTFrame)
                index = index + 1
                ParseLineAddEnds(Numbers(index), plot.DTFrameAddEnds)
                index = index + 1
                ReadFillSettings(Numbers(index), plot.DTFill)
                index = index + 1
                plot.DTFillTransparency = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                plot.DTraceType = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                plot.Faces = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                plot.FillColorSource = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                plot.LineColorSource = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                plot.MarginInside = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                plot.MarginOutside = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                ' NumCalcs and PcntData are rounded with CInt like all other scalars here, so a
                ' piece parsed as 12.5 is stored as 12.
                plot.NumCalcs = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                plot.PcntData = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                ParseLineGroups(Numbers(index), plot.PlotFrame)
                index = index + 1
                ParseLineAddEnds(Numbers(index), plot.PlotFrameAddEnds)
                index = index + 1
                ReadFillSettings(Numbers(index), plot.PlotFill)
                index = index + 1
                plot.PlotFillTransparency = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                ' PolygonFillType and Position come between the plot fill transparency and the
                ' Show members, at indices 19 and 20.
                plot.PolygonFillType = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                plot.Position = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                ' Five Show members follow at indices 21 to 25, with ShowFrameBaseOnly read before
                ' the frame and fill flags.
                plot.ShowFrameBaseOnly = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                plot.ShowDTFrame = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                plot.ShowDTFill = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                plot.ShowPlotFrame = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                plot.ShowPlotFill = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                plot.VertHort = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))
                index = index + 1
                ' Width, at index 27, is the final field. Anything after it in the text is not
                ' read.
                plot.Width = CInt(RenderHelpers.ParseDoubleOrZero(Numbers(index)))

        End Select

    End Sub
End Module
End Namespace
