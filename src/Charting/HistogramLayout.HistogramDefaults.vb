' Fills one HistogramType record with a full set of starting settings in a single pass: bins, bar
' fill and line, plot area, symbol groups, titles, legend, axes with their reference scales,
' grids, overlay curves and border box and dot plots. All writes go through a With block on the
' ByRef argument, so the caller's record is changed where it lives and nothing is returned. Arrays
' are sized by ReDim from highest-index counts, then PlotHelpers calls fill each slot, so each
' count must be set before the ReDim and loop that read it. The right and top axes start as deep
' clones of the left and bottom reference settings and then get their own overrides.
Imports Microsoft.VisualBasic
Imports System.Math
Imports System.Drawing.Printing
Namespace Charting
Partial Module HistogramLayout

    ''' <summary>
    ''' Overwrites the settings in histogram with the histogram defaults. Every array is re-created with
    ''' ReDim, so any lengths or entries the caller had are lost. Counts such as NumOrder, NumSyms
    ''' and NumLines hold the highest index, not the number of entries: ReDim x(n) makes n + 1
    ''' slots, 0 to n.
    ''' </summary>
    Public Sub ApplyHistogramDefaults(ByVal histogramId As Integer, ByRef histogram As HistogramType)

        ' The With target is the ByRef parameter, so every assignment below lands directly in the
        ' caller's variable, and fields the caller had set but this block does not touch keep
        ' their old values.
        With histogram
            ' Bin settings: the three bin bound strings start empty, with 7 as the bin count and
            ' 10 as the unit value.
            .HP.HistoType = 2
            .HP.BinType = 0
            .HP.BinCountIn = 7
            .HP.BinNumMaxStr = ""
            .HP.BinNumMinStr = ""
            .HP.BinIntMinStr = ""
            .HP.BinUnitType = 1
            .HP.BinUnitIn = 10.0#
            .HP.CumulativeScale = 0
            .HP.MaxUniques = 10
            .HP.Faces = 1

            .HP.Histo.ActiveFill = 1
            .HP.Histo.ActiveLine = 1
            .HP.FillColorSource = 0
            .HP.LineColorSource = 0
            .HP.Histo.FillTransparency = 0
            .HP.HistoScale = 2
            .HP.InteriorLines = 1
            ' The bar fill and bar line are built by PlotHelpers rather than by assigning fields
            ' one at a time: the fill starts from yellow and the line group from brown.
            PlotHelpers.SetColorToWhiteGradient(.HP.Histo.Fill, Color.Yellow)
            PlotHelpers.InitGroupsWithColor(1, 2, 0, 0, 1, 1, Color.Brown, .HP.Histo.Line)

            .Ex.Version = 0
            .Ex.NumGroups = 1
            .Ex.NumPointsPerGroup = 40
            .Ex.XMin = 0.0#
            .Ex.XMax = 100.0#
            .Ex.XIntsOnly = 0

            ' NumOrder 18 gives Order 19 slots, 0 to 18, and each slot is set below.
            .NumOrder = 18
            ReDim .Order(.NumOrder)
            ' The values are a permutation of 0 to 18, each appearing exactly once: 10 to 13 are
            ' moved up to sit right after 3, so the sequence runs 0, 1, 2, 3, 10, 11, 12, 13, 4 to
            ' 9, then 14 to 18.
            .Order(0) = 0
            .Order(1) = 1
            .Order(2) = 2
            .Order(3) = 3
            .Order(4) = 10
            .Order(5) = 11
            .Order(6) = 12
            .Order(7) = 13
            .Order(8) = 4
            .Order(9) = 5
            .Order(10) = 6
            .Order(11) = 7
            .Order(12) = 8
            .Order(13) = 9
            .Order(14) = 14
            .Order(15) = 15
            .Order(16) = 16
            .Order(17) = 17
            .Order(18) = 18

            ' Both arrays get 1001 slots, 0 to 1000, and the slots are left at their default
            ' values.
            ReDim .ExtraLines(1000)
            ReDim .ExtraLineAddEnds(1000)

            ' Plot area: 500 by 500 data size, a black background frame that is set up but
            ' switched off, and white background and interior fills that are switched on.
            .PD.DataWidth = 500
            .PD.DataHeight = 500
            PlotHelpers.InitGroupsWithColor(1, 2, 0, 0, 1, 4, Color.Black, .PD.BackgroundFrame)
            PlotHelpers.InitAddEnds(0, 0, 0, .PD.BackgroundFrameAddEnds)
            PlotHelpers.SetColorToWhiteGradient(.PD.BackgroundFill, Color.White)
            PlotHelpers.SetColorToWhiteGradient(.PD.InteriorFill, Color.White)
            .PD.BackgroundTransparency = 0
            .PD.InteriorTransparency = 0
            .PD.ShowBackgroundFill = 1
            .PD.ShowBackgroundFrame = 0
            .PD.ShowInteriorFill = 1

            ' One symbol group for each of the up to 100 groups, as the scatter plot holds; Group and
            ' Value grow with it because NumGroups copies NumSyms.
            .NumSyms = 100

            ' NumRefs is 0, so Ref below gets a single slot, index 0, whatever NumSyms is.
            .Symbols.NumGroups = .NumSyms
            .Symbols.NumRefs = 0
            ReDim .Symbols.Group(.NumSyms)
            ReDim .Symbols.Value(.Symbols.NumGroups)
            ReDim .Symbols.Ref(.Symbols.NumRefs)
            ' Value covers 0 to NumGroups inclusive, 101 entries with NumSyms at 100, and each
            ' starts as an empty string.
            For i As Integer = 0 To .Symbols.NumGroups
                .Symbols.Value(i) = ""
            Next
            .Symbols.ShowSymbols = 0
            ' The loop runs 0 to NumSyms inclusive, which matches the upper bound given to Group,
            ' so every one of the 101 symbol groups is written.
            For j As Integer = 0 To .NumSyms
                With .Symbols.Group(j)
                    .Radius = AppGlobals.SingleScale
                    .PcntSize = 100.0#
                    .FillTransparency = 0
                    .BorderColorTransparency = 0
                    .BorderColor = Color.Black
                    .BorderWidth = 1.0#
                    .Shape.FontName = StringTable5.GetResourceId(28276)
                    ' Groups 0 to 20 all get shape -3. From 21 the shape changes every 20 groups,
                    ' -4, -5 and -6, and the band from 81 up takes -17. Groups 0 to 10 get fixed
                    ' colours. Above 10 the colour comes from the GridSettings palette.
                    Select Case j
                        Case 0
                            .Shape.Value = -3
                            PlotHelpers.SetColorToWhiteGradient(.Fill, Color.FromArgb(255, 255, 0, 0))
                        Case 1
                            .Shape.Value = -3
                            PlotHelpers.SetColorToWhiteGradient(.Fill, Color.FromArgb(255, 0, 255, 0))
                        Case 2
                            .Shape.Value = -3
                            PlotHelpers.SetColorToWhiteGradient(.Fill, Color.FromArgb(255, 255, 0, 0))
                        Case 3
                            .Shape.Value = -3
                            PlotHelpers.SetColorToWhiteGradient(.Fill, Color.FromArgb(255, 0, 0, 255))
                        Case 4
                            .Shape.Value = -3
                            PlotHelpers.SetColorToWhiteGradient(.Fill, Color.FromArgb(255, 255, 255, 0))
                        Case 5
                            .Shape.Value = -3
                            PlotHelpers.SetColorToWhiteGradient(.Fill, Color.FromArgb(255, 0, 255, 255))
                        Case 6
                            .Shape.Value = -3
                            PlotHelpers.SetColorToWhiteGradient(.Fill, Color.Purple)
                        Case 7
                            .Shape.Value = -3
                            PlotHelpers.SetColorToWhiteGradient(.Fill, Color.Brown)
                        Case 8
                            .Shape.Value = -3
                            PlotHelpers.SetColorToWhiteGradient(.Fill, Color.FromArgb(255, 255, 0, 255))
                        Case 9
                            .Shape.Value = -3
                            PlotHelpers.SetColorToWhiteGradient(.Fill, Color.Orange)
                        Case 10
                            .Shape.Value = -3
                            PlotHelpers.SetColorToWhiteGradient(.Fill, Color.Black)
                        Case 11 To 20
                            .Shape.Value = -3
                            ' For j = 11 the palette index is 11 + 1 - 10 = 2, and for j = 20 it
                            ' is 11, so ArgbColors must hold at least index 11.
                            PlotHelpers.SetColorToWhiteGradient(.Fill, Color.FromArgb(AppGlobals.GridSettings.ArgbColors(j + 1 - 10)))
                        Case 21 To 40
                            .Shape.Value = -4
                            ' Each 20-wide band reuses the same palette slots. Here j = 21 gives
                            ' 21 + 1 - 20 = 2 and j = 40 gives 21, so ArgbColors must reach index
                            ' 21 or this lookup fails.
                            PlotHelpers.SetColorToWhiteGradient(.Fill, Color.FromArgb(AppGlobals.GridSettings.ArgbColors(j + 1 - 20)))
                        Case 41 To 60
                            .Shape.Value = -5
                            PlotHelpers.SetColorToWhiteGradient(.Fill, Color.FromArgb(AppGlobals.GridSettings.ArgbColors(j + 1 - 40)))
                        Case 61 To 80
                            .Shape.Value = -6
                            PlotHelpers.SetColorToWhiteGradient(.Fill, Color.FromArgb(AppGlobals.GridSettings.ArgbColors(j + 1 - 60)))
                        ' With NumSyms at 100 this branch covers 81 to 100, giving indexes 2 to
                        ' 21. A larger NumSyms would also land here and push the index past 21,
                        ' for example j = 101 gives 22.
                        Case Else
                            .Shape.Value = -17
                            PlotHelpers.SetColorToWhiteGradient(.Fill, Color.FromArgb(AppGlobals.GridSettings.ArgbColors(j + 1 - 80)))
                    End Select
                End With
            Next

            ' The graph is 10000 wide by 7000 high, a 10:7 ratio, with borders of 12 top and left,
            ' 20 bottom and 28 right.
            .PD.GraphSizeHeight = 7000
            .PD.GraphSizeWidth = 10000

            .PD.BorderTop = 12
            .PD.BorderBottom = 20
            .PD.BorderLeft = 12
            .PD.BorderRight = 28

            ' One local scale, 6, is passed as the last two size arguments of most text lines
            ' below. The axis reference labels use half of it: CInt(6 / 2) = 3.
            Dim GraphTextScale As Integer = 6

            ' Only TitleTop1 gets a resource text and a 1 as first argument. The other seven
            ' titles start with 0 and an empty string. The two right titles differ from the rest
            ' only by a 2 in the ninth argument.
            .Labs.TitleTop1 = PlotHelpers.CreateTextLine(1, StringTable5.GetResourceId(322349), 11, Color.Black, StringTable5.GetResourceId(28276), 0, 0, 0, 0, 1, 1, GraphTextScale, GraphTextScale, 0)
            .Labs.TitleTop2 = PlotHelpers.CreateTextLine(0, "", 11, Color.Black, StringTable5.GetResourceId(28276), 0, 0, 0, 0, 1, 1, GraphTextScale, GraphTextScale, 0)
            .Labs.TitleBottom1 = PlotHelpers.CreateTextLine(0, "", 11, Color.Black, StringTable5.GetResourceId(28276), 0, 0, 0, 0, 1, 1, GraphTextScale, GraphTextScale, 0)
            .Labs.TitleBottom2 = PlotHelpers.CreateTextLine(0, "", 11, Color.Black, StringTable5.GetResourceId(28276), 0, 0, 0, 0, 1, 1, GraphTextScale, GraphTextScale, 0)
            .Labs.TitleLeft1 = PlotHelpers.CreateTextLine(0, "", 11, Color.Black, StringTable5.GetResourceId(28276), 0, 0, 0, 0, 1, 1, GraphTextScale, GraphTextScale, 0)
            .Labs.TitleLeft2 = PlotHelpers.CreateTextLine(0, "", 11, Color.Black, StringTable5.GetResourceId(28276), 0, 0, 0, 0, 1, 1, GraphTextScale, GraphTextScale, 0)
            .Labs.TitleRight1 = PlotHelpers.CreateTextLine(0, "", 11, Color.Black, StringTable5.GetResourceId(28276), 0, 0, 0, 2, 1, 1, GraphTextScale, GraphTextScale, 0)
            .Labs.TitleRight2 = PlotHelpers.CreateTextLine(0, "", 11, Color.Black, StringTable5.GetResourceId(28276), 0, 0, 0, 2, 1, 1, GraphTextScale, GraphTextScale, 0)
            ' NumComments 1 with ReDim Comments(1) gives slots 0 and 1. Only slot 1 is built, so
            ' slot 0 keeps its default value.
            .Labs.NumComments = 1
            ReDim .Labs.Comments(1)
            .Labs.Comments(1) = PlotHelpers.CreateTextLine(0, StringTable5.GetResourceId(322356), 8, Color.Black, StringTable5.GetResourceId(28276), 0, 0, 0, 0, 1, 1, 0, 0, 0)

            ' The legend starts inactive, with ActiveOnlyIfMultiGroups set to 1. Its fill is set
            ' up in fuchsia but ShowFill is 0, and its blue frame is set up with ShowFrame 1.
            .Legend.Active = 0
            .Legend.ActiveOnlyIfMultiGroups = 1
            .Legend.NumColumns = 0
            .Legend.EntryDirection = 0
            ' EntryOrder has six slots, 0 to 5, and each holds its own index.
            ReDim .Legend.EntryOrder(5)
            For i As Integer = 0 To 5
                .Legend.EntryOrder(i) = i
            Next
            PlotHelpers.SetColorToWhiteGradient(.Legend.Fill, Color.Fuchsia)
            PlotHelpers.InitGroupsWithColor(1, 2, 0, 0, 1, 1, Color.Blue, .Legend.Frame)
            PlotHelpers.InitAddEnds(0, 0, 0, .Legend.FrameAddEnds)
            .Legend.Label = PlotHelpers.CreateTextLine(1, StringTable5.GetResourceId(322367), 8, Color.Black, StringTable5.GetResourceId(28276), 0, 0, 0, 0, 1, 0, GraphTextScale, GraphTextScale, 0)
            .Legend.Label2 = PlotHelpers.CreateTextLine(0, StringTable5.GetResourceId(43571), 8, Color.Black, StringTable5.GetResourceId(28276), 0, 0, 0, 0, 1, 0, GraphTextScale, GraphTextScale, 0)
            .Legend.ShiftH = 0
            .Legend.ShiftV = 0
            .Legend.Width = 200
            .Legend.Height = 200
            .Legend.Inside = 0
            .Legend.ShowFill = 0
            .Legend.ShowFrame = 1
            .Legend.ShowGroups = 0

            .Legend.MarginInsideBetweenColumns = 10
            .Legend.MarginInsideBetweenSymText = 7
            .Legend.MarginInsideBottom = 10
            .Legend.MarginInsideLeft = 10
            .Legend.MarginInsideRight = 10
            .Legend.MarginInsideTop = 10

            .Legend.MarginBottom = 20
            .Legend.MarginLeft = 20
            .Legend.MarginRight = 20
            .Legend.MarginTop = 20

            .Legend.SpacingAfter = 0
            .Legend.SpacingBefore = 0

            .Legend.Order = 0
            ' Position 9 and Inside 0 place the legend. Inside is also set above, to the same 0.
            .Legend.Position = 9
            .Legend.Inside = 0
            .Legend.Transparency = 0

            .Legend.GLabColorSource = 0
            .Legend.GLabTextSource = 1

            ' GroupOrder is sized from NumSyms, 0 to 100. The loop starts at 1, so slot 0 keeps
            ' the default 0, which leaves the whole array equal to its own indexes.
            ReDim .Legend.GroupOrder(.NumSyms)
            For i As Integer = 1 To .NumSyms
                .Legend.GroupOrder(i) = i
            Next
            ' A group label for each symbol group (GLab(0) holds the defaults), as the scatter plot
            ' holds, for the legend's entries by group. SLab below starts at 0 alone.
            .Legend.NumGLab = .NumSyms
            ' NumGLab copies NumSyms, so GLab has 101 slots and each one, slot 0 included, is set
            ' up by ConfigureLegendGroup with kind 1.
            ReDim .Legend.GLab(.Legend.NumGLab)
            For i As Integer = 0 To .Legend.NumGLab
                PlotHelpers.ConfigureLegendGroup(1, i, .Legend.GLab(i))
            Next
            .Legend.GLabUseActualSymSize = 1
            .Legend.VertSpacingType = 1
            .Legend.GLabDisplayAsSquares = 1

            .Legend.TLabColorSource = 0
            .Legend.TLabWidthSource = 0
            .Legend.NumTLab = 5
            ' Five text entries give TLab six slots. Each slot, 0 to 5, is set up with kind 2,
            ' VLab below with kind 3 and SLab with kind 4.
            ReDim .Legend.TLab(.Legend.NumTLab)
            For i As Integer = 0 To .Legend.NumTLab
                PlotHelpers.ConfigureLegendGroup(2, i, .Legend.TLab(i))
            Next

            .Legend.VLabColorSource = 0
            .Legend.VLabWidthSource = 0
            .Legend.NumVLab = 1
            ReDim .Legend.VLab(.Legend.NumVLab)
            For i As Integer = 0 To .Legend.NumVLab
                PlotHelpers.ConfigureLegendGroup(3, i, .Legend.VLab(i))
            Next

            .Legend.SLabColorSource = 0
            .Legend.SLabUseActualSymSize = 1
            .Legend.SLabDisplayAsSquares = 0
            .Legend.NumSLab = 0
            ' NumSLab 0 gives SLab one slot, index 0, and the loop sets up just that one.
            ReDim .Legend.SLab(.Legend.NumSLab)
            For i As Integer = 0 To .Legend.NumSLab
                PlotHelpers.ConfigureLegendGroup(4, i, .Legend.SLab(i))
            Next

            ' These texts must come after the ReDim of TLab, which would otherwise discard them.
            ' Only slots 1 to 5 get a text here, so TLab(0) keeps what its setup gave it.
            .Legend.TLab(1).TxT.Text = StringTable5.GetResourceId(12035)
            .Legend.TLab(2).TxT.Text = StringTable5.GetResourceId(11367)
            .Legend.TLab(3).TxT.Text = StringTable5.GetResourceId(45457)
            .Legend.TLab(4).TxT.Text = StringTable5.GetResourceId(45492)
            .Legend.TLab(5).TxT.Text = StringTable5.GetResourceId(70503)

            .NumLines = 1
            ' NumLines 1 makes slots 0 and 1, but the loop starts at 1. Only Line(1) is built,
            ' red, and Line(0) stays at its default.
            ReDim .Line(.NumLines)

            For i As Integer = 1 To .NumLines
                PlotHelpers.ConfigureLineGroups(0, 1, 2, 0, 0, 1, 1, Color.Red, "", "", "", "", .Line(i))
            Next

            ' The data bars on all four axes start switched off.
            .AxisLeft.DataBar.Active = 0
            .AxisRight.DataBar.Active = 0
            .AxisTop.DataBar.Active = 0
            .AxisBottom.DataBar.Active = 0

            ' Each of the four reference lines starts inactive with empty text. The vertical pair
            ' is drawn dark blue with 0 as second helper argument, the horizontal pair dark red
            ' with 1.
            .Line1Vert.Active = 0
            .Line1Vert.Txt = ""
            PlotHelpers.InitGroupsWithColor(1, 0, 0, 0, 1, 1, Color.DarkBlue, .Line1Vert.Line)
            PlotHelpers.InitAddEnds(1, 0, 0, .Line1Vert.LineAddEnds)

            .Line2Vert.Active = 0
            .Line2Vert.Txt = ""
            PlotHelpers.InitGroupsWithColor(1, 0, 0, 0, 1, 1, Color.DarkBlue, .Line2Vert.Line)
            PlotHelpers.InitAddEnds(1, 0, 0, .Line2Vert.LineAddEnds)

            .Line1Hort.Active = 0
            .Line1Hort.Txt = ""
            PlotHelpers.InitGroupsWithColor(1, 1, 0, 0, 1, 1, Color.DarkRed, .Line1Hort.Line)
            PlotHelpers.InitAddEnds(1, 0, 0, .Line1Hort.LineAddEnds)

            .Line2Hort.Active = 0
            .Line2Hort.Txt = ""
            PlotHelpers.InitGroupsWithColor(1, 1, 0, 0, 1, 1, Color.DarkRed, .Line2Hort.Line)
            PlotHelpers.InitAddEnds(1, 0, 0, .Line2Hort.LineAddEnds)

            ' The three overlay curves, DTraceLine, FreqPoly and Normal, each start with fill and
            ' line both off and fill transparency 90. DTraceLine and Normal use 50 for NumCalcs
            ' and FreqPoly uses 0. Only DTraceLine sets iOption2, to 40.
            .DTraceLine.ActiveFill = 0
            .DTraceLine.ActiveLine = 0
            PlotHelpers.SetColorToWhiteGradient(.DTraceLine.Fill, Color.Blue)
            .DTraceLine.FillTransparency = 90
            PlotHelpers.InitGroupsWithColor(1, 2, 0, 0, 1, 2, Color.Navy, .DTraceLine.Line)
            PlotHelpers.InitAddEnds(0, 0, 0, .DTraceLine.LineAddEnds)
            .DTraceLine.NumCalcs = 50
            .DTraceLine.iOption1 = 0
            .DTraceLine.iOption2 = 40

            .FreqPoly.ActiveFill = 0
            .FreqPoly.ActiveLine = 0
            PlotHelpers.SetColorToWhiteGradient(.FreqPoly.Fill, Color.Purple)
            .FreqPoly.FillTransparency = 90
            PlotHelpers.InitGroupsWithColor(1, 2, 0, 0, 1, 2, Color.Purple, .FreqPoly.Line)
            PlotHelpers.InitAddEnds(0, 0, 0, .FreqPoly.LineAddEnds)
            .FreqPoly.NumCalcs = 0
            .FreqPoly.iOption1 = 0
            .FreqPoly.iOption2 = 0

            .Normal.ActiveFill = 0
            .Normal.ActiveLine = 0
            PlotHelpers.SetColorToWhiteGradient(.Normal.Fill, Color.LimeGreen)
            .Normal.FillTransparency = 90
            PlotHelpers.InitGroupsWithColor(1, 2, 0, 0, 1, 2, Color.DarkGreen, .Normal.Line)
            PlotHelpers.InitAddEnds(0, 0, 0, .Normal.LineAddEnds)
            .Normal.NumCalcs = 50
            .Normal.iOption1 = 0
            .Normal.iOption2 = 0

            .MeanLineHort.ActiveLine = 0
            PlotHelpers.InitGroupsWithColor(1, 1, 0, 0, 1, 1, Color.Black, .MeanLineHort.Line)
            PlotHelpers.InitAddEnds(0, 0, 0, .MeanLineHort.LineAddEnds)
            PlotHelpers.SetColorToWhiteGradient(.MeanLineHort.Fill, Color.Purple)

            ' Only the left X extension is non-zero, at 5, yet all four extension flags are set to
            ' 1.
            .Meta.ExtendXLeft = 5
            .Meta.ExtendXRight = 0
            .Meta.ExtendXLeftActive = 1
            .Meta.ExtendXRightActive = 1
            .Meta.ExtendYTop = 0
            .Meta.ExtendYBottom = 0
            .Meta.ExtendYTopActive = 1
            .Meta.ExtendYBottomActive = 1

            ' Left and bottom axes start active, with their lines on and 1 as first argument to
            ' the major tickmark. Right and top start inactive, with lines off and 0 in that
            ' place.
            .AxisLeft.Active = 1
            .AxisLeft.CrossesAxis = ""
            PlotHelpers.SetTickmark(1, 1, 6, 0, Color.Black, .AxisLeft.TickMajor)
            PlotHelpers.SetTickmark(0, 1, 3, 0, Color.Black, .AxisLeft.TickMinor)
            .AxisLeft.Scale = 1
            PlotHelpers.InitGroupsWithColor(1, 1, 0, 0, 1, 1, Color.Black, .AxisLeft.Line)
            PlotHelpers.InitAddEnds(1, 0, 0, .AxisLeft.LineAddEnds)
            .AxisLeft.Line.Active = 1

            .AxisRight.Active = 0
            .AxisRight.CrossesAxis = ""
            PlotHelpers.SetTickmark(0, 1, 6, 0, Color.Black, .AxisRight.TickMajor)
            PlotHelpers.SetTickmark(0, 1, 3, 0, Color.Black, .AxisRight.TickMinor)
            .AxisRight.Scale = 1
            PlotHelpers.InitGroupsWithColor(1, 1, 0, 0, 1, 1, Color.Black, .AxisRight.Line)
            PlotHelpers.InitAddEnds(1, 0, 0, .AxisRight.LineAddEnds)
            .AxisRight.Line.Active = 0

            .AxisTop.Active = 0
            .AxisTop.CrossesAxis = ""
            PlotHelpers.SetTickmark(0, 1, 6, 0, Color.Black, .AxisTop.TickMajor)
            PlotHelpers.SetTickmark(0, 1, 3, 0, Color.Black, .AxisTop.TickMinor)
            .AxisTop.Scale = 1
            PlotHelpers.InitGroupsWithColor(1, 1, 0, 0, 1, 1, Color.Black, .AxisTop.Line)
            PlotHelpers.InitAddEnds(1, 0, 0, .AxisTop.LineAddEnds)
            .AxisTop.Line.Active = 0

            .AxisBottom.Active = 1
            .AxisBottom.CrossesAxis = ""
            PlotHelpers.SetTickmark(1, 1, 6, 0, Color.Black, .AxisBottom.TickMajor)
            PlotHelpers.SetTickmark(0, 1, 3, 0, Color.Black, .AxisBottom.TickMinor)
            .AxisBottom.Scale = 1
            PlotHelpers.InitGroupsWithColor(1, 1, 0, 0, 1, 1, Color.Black, .AxisBottom.Line)
            PlotHelpers.InitAddEnds(1, 0, 0, .AxisBottom.LineAddEnds)
            .AxisBottom.Line.Active = 1

            ' Axis labels follow the same split: left and bottom get 1 as first argument. The left
            ' and right pair share one resource text and the top and bottom pair another. Their
            ' ninth arguments are 0, 2, 3 and 3.
            PlotHelpers.SetTextLine(.AxisLeft.Label, 1, StringTable5.GetResourceId(322374), 8, Color.Black, StringTable5.GetResourceId(28276), 0, 0, 0, 0, 1, 0, GraphTextScale, GraphTextScale)
            PlotHelpers.SetTextLine(.AxisRight.Label, 0, StringTable5.GetResourceId(322374), 8, Color.Black, StringTable5.GetResourceId(28276), 0, 0, 0, 2, 1, 0, GraphTextScale, GraphTextScale)
            PlotHelpers.SetTextLine(.AxisTop.Label, 0, StringTable5.GetResourceId(322381), 8, Color.Black, StringTable5.GetResourceId(28276), 0, 0, 0, 3, 1, 0, GraphTextScale, GraphTextScale)
            PlotHelpers.SetTextLine(.AxisBottom.Label, 1, StringTable5.GetResourceId(322381), 8, Color.Black, StringTable5.GetResourceId(28276), 0, 0, 0, 3, 1, 0, GraphTextScale, GraphTextScale)

            .AxisLeft.Ref.Active = 1
            .AxisLeft.Ref.MajorType = 0
            .AxisLeft.Ref.MajorCountIn = 5
            .AxisLeft.Ref.MajorUnitIn = 10.0#
            .AxisLeft.Ref.MajorUnitType = 1
            .AxisLeft.Ref.MajorList = ""
            .AxisLeft.Ref.MinorType = 0
            .AxisLeft.Ref.MinorCountIn = 5
            .AxisLeft.Ref.MinorList = ""
            .AxisLeft.Ref.ExtendMinorTicks = 1
            ' Only the left axis fills MinHold, from a resource string. The bottom axis leaves it
            ' empty.
            .AxisLeft.Ref.MinHold = StringTable5.GetResourceId(1949)
            .AxisLeft.Ref.MaxHold = ""
            .AxisLeft.Ref.MaxLineStr = ""
            .AxisLeft.Ref.MaxRefPtStr = ""
            .AxisLeft.Ref.MinLineStr = ""
            .AxisLeft.Ref.MinRefPtStr = ""
            ' The left reference label passes 2, 1 where the bottom one at 435 passes 1, 1. All
            ' other arguments match.
            .AxisLeft.Ref.Label = PlotHelpers.CreateTextLine(1, "", 8, Color.Black, StringTable5.GetResourceId(28276), 0, 0, 0, 0, 2, 1, CInt(GraphTextScale / 2), CInt(GraphTextScale / 2), 0)
            .AxisLeft.Ref.DecimalsIn = 0
            .AxisLeft.Ref.Characters = 8
            .AxisLeft.Ref.NumRefs = 0
            ' NumRefs 0 gives RefValue and RefLab one slot each, index 0, which is set right after
            ' the ReDim.
            ReDim .AxisLeft.Ref.RefValue(.AxisLeft.Ref.NumRefs)
            ReDim .AxisLeft.Ref.RefLab(.AxisLeft.Ref.NumRefs)
            .AxisLeft.Ref.RefValue(0) = 0.0#
            .AxisLeft.Ref.RefLab(0) = ""
            ' The right axis gets a deep clone of the left axis's reference settings. It inherits
            ' every value set above, and the overrides that follow (alignment 0, inactive, label
            ' off) touch only the clone. A plain copy would leave the RefValue and RefLab arrays
            ' shared between the two axes.
            Dim ttL As Object = .AxisLeft.Ref
            Dim ttR As Object = AppHelpers.DeepClone(ttL)
            .AxisLeft.Ref = CType(ttL, Charting2.RefStructure)
            .AxisRight.Ref = CType(ttR, Charting2.RefStructure)
            .AxisRight.Ref.Label.HortAlign = 0
            .AxisRight.Ref.Active = 0
            .AxisRight.Ref.Label.Active = 0

            .AxisBottom.Ref.Active = 1
            .AxisBottom.Ref.MajorType = 0
            .AxisBottom.Ref.MajorCountIn = 5
            .AxisBottom.Ref.MajorUnitIn = 10.0#
            .AxisBottom.Ref.MajorUnitType = 1
            .AxisBottom.Ref.MinorType = 0
            .AxisBottom.Ref.MinorCountIn = 5
            .AxisBottom.Ref.MinorList = ""
            .AxisBottom.Ref.ExtendMinorTicks = 1
            .AxisBottom.Ref.MinHold = ""
            .AxisBottom.Ref.MaxHold = ""
            .AxisBottom.Ref.MaxLineStr = ""
            .AxisBottom.Ref.MaxRefPtStr = ""
            .AxisBottom.Ref.MinLineStr = ""
            .AxisBottom.Ref.MinRefPtStr = ""
            .AxisBottom.Ref.Label = PlotHelpers.CreateTextLine(1, "", 8, Color.Black, StringTable5.GetResourceId(28276), 0, 0, 0, 0, 1, 1, CInt(GraphTextScale / 2), CInt(GraphTextScale / 2), 0)
            .AxisBottom.Ref.DecimalsIn = 0
            .AxisBottom.Ref.Characters = 8
            .AxisBottom.Ref.NumRefs = 0
            ReDim .AxisBottom.Ref.RefValue(.AxisBottom.Ref.NumRefs)
            ReDim .AxisBottom.Ref.RefLab(.AxisBottom.Ref.NumRefs)
            .AxisBottom.Ref.RefValue(0) = 0.0#
            .AxisBottom.Ref.RefLab(0) = ""
            ' Same clone step for the bottom and top pair: the top axis inherits the bottom
            ' reference settings, then is switched off along with its label.
            ttL = .AxisBottom.Ref
            ttR = AppHelpers.DeepClone(ttL)
            .AxisBottom.Ref = CType(ttL, Charting2.RefStructure)
            .AxisTop.Ref = CType(ttR, Charting2.RefStructure)
            .AxisTop.Ref.Active = 0
            .AxisTop.Ref.Label.Active = 0

            ' All eight grids start inactive and light grey. Left and right pass 5 as second
            ' helper argument, top and bottom pass 3.
            .AxisLeft.GridMajor.Active = 0
            PlotHelpers.InitGroupsWithColor(1, 5, 0, 0, 1, 1, Color.LightGray, .AxisLeft.GridMajor.Line)
            PlotHelpers.InitAddEnds(1, 0, 0, .AxisLeft.GridMajor.LineAddEnds)
            .AxisLeft.GridMinor.Active = 0
            PlotHelpers.InitGroupsWithColor(1, 5, 0, 0, 1, 1, Color.LightGray, .AxisLeft.GridMinor.Line)
            PlotHelpers.InitAddEnds(1, 0, 0, .AxisLeft.GridMinor.LineAddEnds)
            .AxisRight.GridMajor.Active = 0
            PlotHelpers.InitGroupsWithColor(1, 5, 0, 0, 1, 1, Color.LightGray, .AxisRight.GridMajor.Line)
            PlotHelpers.InitAddEnds(1, 0, 0, .AxisRight.GridMajor.LineAddEnds)
            .AxisRight.GridMinor.Active = 0
            PlotHelpers.InitGroupsWithColor(1, 5, 0, 0, 1, 1, Color.LightGray, .AxisRight.GridMinor.Line)
            PlotHelpers.InitAddEnds(1, 0, 0, .AxisRight.GridMinor.LineAddEnds)
            .AxisTop.GridMajor.Active = 0
            PlotHelpers.InitGroupsWithColor(1, 3, 0, 0, 1, 1, Color.LightGray, .AxisTop.GridMajor.Line)
            PlotHelpers.InitAddEnds(1, 0, 0, .AxisTop.GridMajor.LineAddEnds)
            .AxisTop.GridMinor.Active = 0
            PlotHelpers.InitGroupsWithColor(1, 3, 0, 0, 1, 1, Color.LightGray, .AxisTop.GridMinor.Line)
            PlotHelpers.InitAddEnds(1, 0, 0, .AxisTop.GridMinor.LineAddEnds)
            .AxisBottom.GridMajor.Active = 0
            PlotHelpers.InitGroupsWithColor(1, 3, 0, 0, 1, 1, Color.LightGray, .AxisBottom.GridMajor.Line)
            PlotHelpers.InitAddEnds(1, 0, 0, .AxisBottom.GridMajor.LineAddEnds)
            .AxisBottom.GridMinor.Active = 0
            PlotHelpers.InitGroupsWithColor(1, 3, 0, 0, 1, 1, Color.LightGray, .AxisBottom.GridMinor.Line)
            PlotHelpers.InitAddEnds(1, 0, 0, .AxisBottom.GridMinor.LineAddEnds)

            ' The assignments after each init call come later, so they take precedence over
            ' anything InitBoxPlotDefaults or InitDotPlotDefaults wrote to the same fields.
            ChartRenderer.InitBoxPlotDefaults(1, .BorderBoxHort)
            .BorderBoxHort.GroupType = 1
            .BorderBoxHort.BoxFillColorSource = 0
            .BorderBoxHort.BoxFillColorSource = 0
            .BorderBoxHort.MedianColorSource = 0
            .BorderBoxHort.FenceColorSource = 0
            ChartRenderer.InitDotPlotDefaults(1, .BorderDotHort)
            .BorderDotHort.GroupType = 1
            .BorderDotHort.DotColorSource = 0

            ' BorderOrderHort has two slots, 0 and 1, and each holds its own index.
            ReDim .BorderOrderHort(1)
            For i As Integer = 0 To 1
                .BorderOrderHort(i) = i
            Next
        End With

    End Sub


End Module
End Namespace
