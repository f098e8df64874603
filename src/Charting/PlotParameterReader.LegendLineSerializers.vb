' Builds flat save-option strings for chart settings by turning each field of a structure into
' text and joining the pieces with a separator string looked up from StringTable5. Each Describe
' function fetches its own separator. DescribeScatterPlot sits at the top: it calls the axis,
' border, bar, tick, line, legend, title, meta and plot-data serializers, and these call
' DescribeLineGroups, DescribeLineFormat, DescribeLineAddEnds, DescribePen and shared Serialize
' helpers in turn. Every variable-length array is preceded by its count earlier in the same
' string. Position alone identifies each field, so any code that reads these strings must follow
' exactly the order written here.
Namespace Charting
Partial Module PlotParameterReader

#Region "GraphPad/SG_CV/Main/SaveOptionsString/Legend"

    ''' <summary>
    ''' Writes a fixed block of legend-wide settings, then four label sections (GLab, TLab, VLab,
    ''' SLab). Each section starts with its count and its section-wide settings, followed by one
    ''' block of fields per entry. The structure is passed ByRef but is only read.
    ''' </summary>
    Public Function DescribeLegend(ByRef Leg As Charting2.LegendType) As String
        ' Every function here fetches its separator from the resource table rather than using a
        ' literal. The nested strings produced by called functions use their own separators, not
        ' this one.
        Dim TC As String = StringTable5.GetResourceId(1448957)
        ' Every function in this module starts its string with the structure's Version field, with
        ' no leading separator; each later field is prefixed by the separator.
        Dim SaveOptionsString As String = Leg.Version.ToString
        SaveOptionsString = SaveOptionsString & TC & Leg.Active.ToString
        SaveOptionsString = SaveOptionsString & TC & Leg.ActiveOnlyIfMultiGroups.ToString
        SaveOptionsString = SaveOptionsString & TC & Leg.EntryDirection.ToString
        ' Exactly four EntryOrder values, indices 0 to 3, are written whatever they contain, so
        ' this part of the layout never changes length.
        SaveOptionsString = SaveOptionsString & TC & Leg.EntryOrder(0).ToString
        SaveOptionsString = SaveOptionsString & TC & Leg.EntryOrder(1).ToString
        SaveOptionsString = SaveOptionsString & TC & Leg.EntryOrder(2).ToString
        SaveOptionsString = SaveOptionsString & TC & Leg.EntryOrder(3).ToString
        SaveOptionsString = SaveOptionsString & TC & SerializeFill(Leg.Fill)
        ' The whole line-groups string for the frame becomes one span inside the legend string,
        ' and its length varies with the frame's own flags.
        SaveOptionsString = SaveOptionsString & TC & DescribeLineGroups(Leg.Frame)
        SaveOptionsString = SaveOptionsString & TC & DescribeLineAddEnds(Leg.FrameAddEnds)
        SaveOptionsString = SaveOptionsString & TC & Leg.Height.ToString
        SaveOptionsString = SaveOptionsString & TC & Leg.Inside.ToString
        SaveOptionsString = SaveOptionsString & TC & SerializeTextLine(Leg.Label)
        SaveOptionsString = SaveOptionsString & TC & SerializeTextLine(Leg.Label2)
        SaveOptionsString = SaveOptionsString & TC & Leg.MarginInsideBetweenColumns.ToString
        SaveOptionsString = SaveOptionsString & TC & Leg.MarginInsideBetweenSymText.ToString
        SaveOptionsString = SaveOptionsString & TC & Leg.MarginInsideBottom.ToString
        SaveOptionsString = SaveOptionsString & TC & Leg.MarginInsideLeft.ToString
        SaveOptionsString = SaveOptionsString & TC & Leg.MarginInsideRight.ToString
        SaveOptionsString = SaveOptionsString & TC & Leg.MarginInsideTop.ToString
        SaveOptionsString = SaveOptionsString & TC & Leg.MarginBottom.ToString
        SaveOptionsString = SaveOptionsString & TC & Leg.MarginLeft.ToString
        SaveOptionsString = SaveOptionsString & TC & Leg.MarginRight.ToString
        SaveOptionsString = SaveOptionsString & TC & Leg.MarginTop.ToString
        SaveOptionsString = SaveOptionsString & TC & Leg.MarginBetweenRowSections.ToString
        SaveOptionsString = SaveOptionsString & TC & Leg.NumGroups.ToString
        SaveOptionsString = SaveOptionsString & TC & Leg.NumColumns.ToString
        SaveOptionsString = SaveOptionsString & TC & Leg.Order.ToString
        SaveOptionsString = SaveOptionsString & TC & Leg.Position.ToString
        SaveOptionsString = SaveOptionsString & TC & Leg.ShiftH.ToString
        SaveOptionsString = SaveOptionsString & TC & Leg.ShiftV.ToString
        SaveOptionsString = SaveOptionsString & TC & Leg.ShowFrame.ToString
        SaveOptionsString = SaveOptionsString & TC & Leg.ShowFill.ToString
        SaveOptionsString = SaveOptionsString & TC & Leg.ShowGroups.ToString
        SaveOptionsString = SaveOptionsString & TC & Leg.SpacingAfter.ToString
        SaveOptionsString = SaveOptionsString & TC & Leg.SpacingBefore.ToString
        SaveOptionsString = SaveOptionsString & TC & Leg.Transparency.ToString
        SaveOptionsString = SaveOptionsString & TC & Leg.Width.ToString
        SaveOptionsString = SaveOptionsString & TC & Leg.GLabColorSource.ToString
        ' NumGLab is written before the GLab section settings and before the loop, so the entry
        ' count is already known when the entries begin.
        SaveOptionsString = SaveOptionsString & TC & Leg.NumGLab.ToString
        SaveOptionsString = SaveOptionsString & TC & Leg.GLabTextSource.ToString
        SaveOptionsString = SaveOptionsString & TC & Leg.GLabDisplayAsSquares.ToString
        SaveOptionsString = SaveOptionsString & TC & Leg.GLabUseActualSymSize.ToString
        SaveOptionsString = SaveOptionsString & TC & Leg.VertSpacingType.ToString
        Dim i As Integer = 0
        ' The upper bound is inclusive. NumGLab = 2 writes entries 0, 1 and 2, which is three
        ' blocks of 13 fields each. GLab and GroupOrder must each hold at least NumGLab + 1
        ' elements, or .NET throws IndexOutOfRangeException.
        For i = 0 To Leg.NumGLab
            ' gi always equals i. GLab is indexed through gi and GroupOrder through i, so both
            ' read the same position.
            Dim gi As Integer = i
            SaveOptionsString = SaveOptionsString & TC & SerializeTextLine(Leg.GLab(gi).TxT)
            SaveOptionsString = SaveOptionsString & TC & SerializeTextLine(Leg.GLab(gi).Title)
            SaveOptionsString = SaveOptionsString & TC & Leg.GLab(gi).CustomFont.ToString
            SaveOptionsString = SaveOptionsString & TC & Leg.GLab(gi).CustomLabel.ToString
            SaveOptionsString = SaveOptionsString & TC & Leg.GLab(gi).CustomLayout.ToString
            SaveOptionsString = SaveOptionsString & TC & Leg.GLab(gi).CustomTitle.ToString
            SaveOptionsString = SaveOptionsString & TC & Leg.GLab(gi).CustomSize.ToString
            SaveOptionsString = SaveOptionsString & TC & Leg.GLab(gi).Show.ToString
            SaveOptionsString = SaveOptionsString & TC & Leg.GLab(gi).SymbolSize.ToString
            SaveOptionsString = SaveOptionsString & TC & Leg.GLab(gi).NewColumn.ToString
            SaveOptionsString = SaveOptionsString & TC & Leg.GLab(gi).ShowVertSpace.ToString
            SaveOptionsString = SaveOptionsString & TC & Leg.GLab(gi).VerticalSpace.ToString
            ' GroupOrder is written inside the GLab loop, one value per label entry. Its written
            ' length therefore follows NumGLab, not the NumGroups value written earlier.
            SaveOptionsString = SaveOptionsString & TC & Leg.GroupOrder(i).ToString
        Next
        ' The TLab section writes its count and two section settings, then 17 fields for each
        ' entry from 0 to NumTLab inclusive.
        SaveOptionsString = SaveOptionsString & TC & Leg.NumTLab.ToString
        SaveOptionsString = SaveOptionsString & TC & Leg.TLabColorSource.ToString
        SaveOptionsString = SaveOptionsString & TC & Leg.TLabWidthSource.ToString
        Dim j As Integer = 0
        For j = 0 To Leg.NumTLab
            Dim ti As Integer = j
            SaveOptionsString = SaveOptionsString & TC & SerializeTextLine(Leg.TLab(ti).TxT)
            SaveOptionsString = SaveOptionsString & TC & SerializeTextLine(Leg.TLab(ti).Title)
            SaveOptionsString = SaveOptionsString & TC & Leg.TLab(ti).CustomFont.ToString
            SaveOptionsString = SaveOptionsString & TC & Leg.TLab(ti).CustomLayout.ToString
            SaveOptionsString = SaveOptionsString & TC & Leg.TLab(ti).CustomTitle.ToString
            SaveOptionsString = SaveOptionsString & TC & Leg.TLab(ti).CustomLength.ToString
            SaveOptionsString = SaveOptionsString & TC & Leg.TLab(ti).CustomWidth.ToString
            SaveOptionsString = SaveOptionsString & TC & Leg.TLab(ti).Length.ToString
            SaveOptionsString = SaveOptionsString & TC & Leg.TLab(ti).Show.ToString
            SaveOptionsString = SaveOptionsString & TC & Leg.TLab(ti).ShowByGroups.ToString
            SaveOptionsString = SaveOptionsString & TC & Leg.TLab(ti).LabelOrder.ToString
            ' CombiningText is appended as-is without ToString. An empty value still leaves an
            ' empty field between two separators, so later positions do not shift.
            SaveOptionsString = SaveOptionsString & TC & Leg.TLab(ti).CombiningText
            SaveOptionsString = SaveOptionsString & TC & Leg.TLab(ti).ShowSymbols.ToString
            SaveOptionsString = SaveOptionsString & TC & Leg.TLab(ti).Width.ToString
            SaveOptionsString = SaveOptionsString & TC & Leg.TLab(ti).NewColumn.ToString
            SaveOptionsString = SaveOptionsString & TC & Leg.TLab(ti).ShowVertSpace.ToString
            SaveOptionsString = SaveOptionsString & TC & Leg.TLab(ti).VerticalSpace.ToString
        Next
        ' The VLab section writes its count and two section settings, then 14 fields for each
        ' entry from 0 to NumVLab inclusive.
        SaveOptionsString = SaveOptionsString & TC & Leg.NumVLab.ToString
        SaveOptionsString = SaveOptionsString & TC & Leg.VLabColorSource.ToString
        SaveOptionsString = SaveOptionsString & TC & Leg.VLabWidthSource.ToString
        Dim k As Integer = 0
        For k = 0 To Leg.NumVLab
            Dim vi As Integer = k
            SaveOptionsString = SaveOptionsString & TC & SerializeTextLine(Leg.VLab(vi).TxT)
            SaveOptionsString = SaveOptionsString & TC & SerializeTextLine(Leg.VLab(vi).Title)
            SaveOptionsString = SaveOptionsString & TC & Leg.VLab(vi).CustomFont.ToString
            SaveOptionsString = SaveOptionsString & TC & Leg.VLab(vi).CustomLayout.ToString
            SaveOptionsString = SaveOptionsString & TC & Leg.VLab(vi).CustomTitle.ToString
            SaveOptionsString = SaveOptionsString & TC & Leg.VLab(vi).CustomLength.ToString
            SaveOptionsString = SaveOptionsString & TC & Leg.VLab(vi).CustomWidth.ToString
            SaveOptionsString = SaveOptionsString & TC & Leg.VLab(vi).Length.ToString
            SaveOptionsString = SaveOptionsString & TC & Leg.VLab(vi).Show.ToString
            SaveOptionsString = SaveOptionsString & TC & Leg.VLab(vi).Width.ToString
            ' RefLineLabel is appended directly like CombiningText. Text written this way is
            ' expected not to contain the separator, since only position marks field boundaries.
            SaveOptionsString = SaveOptionsString & TC & Leg.VLab(vi).RefLineLabel
            SaveOptionsString = SaveOptionsString & TC & Leg.VLab(vi).NewColumn.ToString
            SaveOptionsString = SaveOptionsString & TC & Leg.VLab(vi).ShowVertSpace.ToString
            SaveOptionsString = SaveOptionsString & TC & Leg.VLab(vi).VerticalSpace.ToString
        Next
        ' The SLab section writes four section settings, then 11 fields per entry. Unlike GLab, no
        ' group-order value is written alongside each entry.
        SaveOptionsString = SaveOptionsString & TC & Leg.NumSLab.ToString
        SaveOptionsString = SaveOptionsString & TC & Leg.SLabColorSource.ToString
        SaveOptionsString = SaveOptionsString & TC & Leg.SLabDisplayAsSquares.ToString
        SaveOptionsString = SaveOptionsString & TC & Leg.SLabUseActualSymSize.ToString
        Dim m As Integer = 0
        For m = 0 To Leg.NumSLab
            Dim si As Integer = m
            SaveOptionsString = SaveOptionsString & TC & SerializeTextLine(Leg.SLab(si).TxT)
            SaveOptionsString = SaveOptionsString & TC & SerializeTextLine(Leg.SLab(si).Title)
            SaveOptionsString = SaveOptionsString & TC & Leg.SLab(si).CustomFont.ToString
            SaveOptionsString = SaveOptionsString & TC & Leg.SLab(si).CustomLayout.ToString
            SaveOptionsString = SaveOptionsString & TC & Leg.SLab(si).CustomTitle.ToString
            SaveOptionsString = SaveOptionsString & TC & Leg.SLab(si).CustomSize.ToString
            SaveOptionsString = SaveOptionsString & TC & Leg.SLab(si).Show.ToString
            SaveOptionsString = SaveOptionsString & TC & Leg.SLab(si).SymbolSize.ToString
            SaveOptionsString = SaveOptionsString & TC & Leg.SLab(si).NewColumn.ToString
            SaveOptionsString = SaveOptionsString & TC & Leg.SLab(si).ShowVertSpace.ToString
            SaveOptionsString = SaveOptionsString & TC & Leg.SLab(si).VerticalSpace.ToString
        Next
        Return SaveOptionsString
    End Function

#End Region

#Region "GraphPad/SG_CV/Main/SaveOptionsString/LineGroups"

    ''' <summary>
    ''' Writes a four-field header, then one line-format string for each group from 0 to NumGroups
    ''' inclusive. For example, NumGroups = 1 appends two DescribeLineFormat strings.
    ''' </summary>
    Public Function DescribeLineGroups(ByRef L As Charting2.LineGroupsStructure) As String
        Dim TC As String = StringTable5.GetResourceId(1448964)
        Dim s As String = L.Version.ToString
        s = s & TC & L.Active.ToString
        s = s & TC & L.NumGroups.ToString
        s = s & TC & L.DisplayOrientation.ToString
        Dim i As Integer = 0
        For i = 0 To L.NumGroups
            ' Each line format's field count depends on its own type flags. The position where
            ' group i + 1 starts therefore depends on the flags of group i.
            s = s & TC & DescribeLineFormat(L.Group(i))
        Next i
        Return s
    End Function

#End Region

#Region "GraphPad/SG_CV/Main/SaveOptionsString/LineAddEnds"

    ''' <summary>
    ''' Always writes exactly four fields: version, active flag, and the start and end additions.
    ''' </summary>
    Public Function DescribeLineAddEnds(ByRef LA As Charting2.LineAddEndsType) As String
        Dim TC As String = StringTable5.GetResourceId(1448971)
        Dim s As String = LA.Version.ToString
        s = s & TC & LA.Active.ToString
        s = s & TC & LA.AddToStart.ToString
        s = s & TC & LA.AddToEnd.ToString
        Return s
    End Function

#End Region

#Region "GraphPad/SG_CV/Main/SaveOptionsString/LineFormat"

    ''' <summary>
    ''' Writes a five-field header of type flags, then each optional value only when its flag equals
    ''' 0. Whoever reads the string must test the same flags in the same order to know which fields
    ''' follow.
    ''' </summary>
    Public Function DescribeLineFormat(ByRef LF As Charting2.LineFormatStructure) As String
        Dim TC As String = StringTable5.GetResourceId(1448980)
        ' The header lists the flags in the order Fill, Style, Transparency, Width, but the
        ' optional values below come out in the order Transparency, Width, Style, Fill.
        Dim s As String = LF.Version.ToString & TC & LF.FillType.ToString & TC & LF.StyleType.ToString & TC & LF.TransparencyType.ToString & TC & LF.WidthType.ToString
        ' Example: with TransparencyType = 1, WidthType = 0, StyleType = 0, PatternChoice = 0 and
        ' FillType = 1, the output has 9 fields: the 5 header fields, Width, BeginArrow, EndArrow
        ' and PatternChoice.
        If LF.TransparencyType = 0 Then s = s & TC & LF.Transparency.ToString
        If LF.WidthType = 0 Then s = s & TC & LF.Style.Width.ToString
        If LF.StyleType = 0 Then
            s = s & TC & LF.Style.BeginArrow.ToString & TC & LF.Style.EndArrow.ToString
            s = s & TC & LF.Style.Pattern.PatternChoice.ToString
            ' A nonzero PatternChoice adds 16 more fields, all eight spaces first and then all
            ' eight dashes, not interleaved. This takes the example above from 9 fields to 25.
            If LF.Style.Pattern.PatternChoice <> 0 Then
                s = s & TC & LF.Style.Pattern.Space1.ToString
                s = s & TC & LF.Style.Pattern.Space2.ToString
                s = s & TC & LF.Style.Pattern.Space3.ToString
                s = s & TC & LF.Style.Pattern.Space4.ToString
                s = s & TC & LF.Style.Pattern.Space5.ToString
                s = s & TC & LF.Style.Pattern.Space6.ToString
                s = s & TC & LF.Style.Pattern.Space7.ToString
                s = s & TC & LF.Style.Pattern.Space8.ToString
                s = s & TC & LF.Style.Pattern.Dash1.ToString
                s = s & TC & LF.Style.Pattern.Dash2.ToString
                s = s & TC & LF.Style.Pattern.Dash3.ToString
                s = s & TC & LF.Style.Pattern.Dash4.ToString
                s = s & TC & LF.Style.Pattern.Dash5.ToString
                s = s & TC & LF.Style.Pattern.Dash6.ToString
                s = s & TC & LF.Style.Pattern.Dash7.ToString
                s = s & TC & LF.Style.Pattern.Dash8.ToString
            End If
        End If
        ' The fill comes last and is a nested SerializeFill string. It appears only when FillType
        ' is 0.
        If LF.FillType = 0 Then s = s & TC & SerializeFill(LF.Fill)
        Return s
    End Function

#End Region

#Region "GraphPad/SG_CV/Main/SaveOptionsString/Line"

    ''' <summary>
    ''' Fixed order of fields, with nested line-groups, line-end and pen strings embedded in the
    ''' middle. The total length varies only through those nested parts.
    ''' </summary>
    Public Function DescribeLine(ByRef L As Charting2.LineType) As String
        Dim TC As String = StringTable5.GetResourceId(1448987)
        Dim s As String = L.Version.ToString
        s = s & TC & L.Active.ToString
        s = s & TC & DescribeLineGroups(L.Line)
        s = s & TC & DescribeLineAddEnds(L.LineAddEnds)
        s = s & TC & L.Option1.ToString
        s = s & TC & L.Option2.ToString
        s = s & TC & L.Option3.ToString
        s = s & TC & L.Alpha.ToString
        s = s & TC & L.NumCalcs.ToString
        ' The pen is embedded between NumCalcs and Length, so any change to DescribePen's field
        ' count shifts every later field of the line.
        s = s & TC & DescribePen(L.PN)
        s = s & TC & L.Length.ToString
        s = s & TC & L.X0.ToString
        s = s & TC & L.X1.ToString
        s = s & TC & L.Y0.ToString
        s = s & TC & L.Y1.ToString
        Return s
    End Function

    ''' <summary>
    ''' A shorter variant of DescribeLine with five top-level fields. It shares the nested
    ''' line-groups and line-end layout but has no pen or coordinates.
    ''' </summary>
    Public Function DescribeLine1(ByRef L1 As Charting2.Line1Type) As String
        Dim TC As String = StringTable5.GetResourceId(1448994)
        Dim s As String = L1.Version.ToString
        s = s & TC & L1.Active.ToString
        s = s & TC & DescribeLineGroups(L1.Line)
        s = s & TC & DescribeLineAddEnds(L1.LineAddEnds)
        s = s & TC & L1.Txt.ToString
        Return s
    End Function

#End Region

#Region "GraphPad/SG_CV/Main/SaveOptionsString/Pen"

    ''' <summary>
    ''' Writes seven fields. Both the Color value and ColorX are stored, with ColorX as a single
    ''' integer.
    ''' </summary>
    Public Function DescribePen(ByRef P As Charting2.PenType) As String
        Dim TC As String = StringTable5.GetResourceId(1449001)
        Dim s As String = P.Version.ToString
        s = s & TC & P.Color.ToString
        ' Color.ToArgb packs alpha, red, green and blue into one signed 32-bit integer, so any
        ' color with alpha of 128 or more prints as a negative number. For example, opaque white
        ' gives -1.
        s = s & TC & P.ColorX.ToArgb().ToString
        s = s & TC & P.Pattern.ToString
        s = s & TC & P.Pen.ToString
        s = s & TC & P.Width.ToString
        s = s & TC & P.PenX.ToString
        Return s
    End Function

#End Region

#Region "GraphPad/SG_CV/Main/SaveOptionsString/Percentile"

    ''' <summary>
    ''' Writes the bar width and median line as nested strings, then NumPercents, then one triple of
    ''' count, percent and percentile per index from 0 to NumPercents inclusive. For example,
    ''' NumPercents = 2 gives 3 triples, which is 9 fields.
    ''' </summary>
    Public Function DescribePercentile(ByRef Pct As Charting2.PercentileType) As String
        Dim TC As String = StringTable5.GetResourceId(1449008)
        Dim s As String = Pct.Version.ToString()
        s = s & TC & Pct.Percentile.ToString
        s = s & TC & SerializeBarWidth(Pct.BarWidth)
        s = s & TC & DescribeLine(Pct.Median)
        s = s & TC & Pct.NumPercents.ToString
        Dim i As Integer = 0
        For i = 0 To Pct.NumPercents
            s = s & TC & Pct.Counts(i).ToString
            s = s & TC & Pct.Pcnt(i).ToString
            s = s & TC & Pct.Pcntiles(i).ToString
        Next i
        Return s
    End Function

#End Region

#Region "GraphPad/SG_CV/Main/SaveOptionsString/PlotData"

    ''' <summary>
    ''' Writes a fixed run of plot-geometry, scale and axis settings, then a variable list of group
    ''' variables, then another fixed run.
    ''' </summary>
    Public Function DescribePlotData(ByRef PD As Charting2.PlotDataType) As String
        Dim TC As String = StringTable5.GetResourceId(1449015)
        Dim s As String = PD.Version.ToString
        s = s & TC & PD.BorderTop.ToString
        s = s & TC & PD.BorderBottom.ToString
        s = s & TC & PD.BorderLeft.ToString
        s = s & TC & PD.BorderRight.ToString
        s = s & TC & PD.DataHeight.ToString
        s = s & TC & PD.DataWidth.ToString
        s = s & TC & PD.GraphSizeHeight.ToString
        s = s & TC & PD.GraphSizeWidth.ToString
        s = s & TC & PD.PlotType.ToString
        s = s & TC & PD.Overlay.ToString
        s = s & TC & PD.Alpha.ToString
        s = s & TC & PD.N.ToString
        s = s & TC & PD.ShowBackgroundFill.ToString
        s = s & TC & PD.ShowBackgroundFrame.ToString
        s = s & TC & PD.ShowInteriorFill.ToString
        ' The background frame and the two fills are nested strings, so their lengths vary with
        ' their own flags.
        s = s & TC & DescribeLineGroups(PD.BackgroundFrame)
        s = s & TC & SerializeFill(PD.BackgroundFill)
        s = s & TC & PD.BackgroundTransparency.ToString
        s = s & TC & PD.InteriorTransparency.ToString
        s = s & TC & SerializeFill(PD.InteriorFill)
        s = s & TC & PD.NumPolys.ToString
        s = s & TC & PD.NumConfLimits.ToString
        s = s & TC & PD.NumSplines.ToString
        s = s & TC & PD.SmoothSize.ToString
        s = s & TC & PD.Xlogscale.ToString
        s = s & TC & PD.Ylogscale.ToString
        s = s & TC & PD.XMin.ToString
        s = s & TC & PD.XMax.ToString
        s = s & TC & PD.YMin.ToString
        s = s & TC & PD.YMax.ToString
        s = s & TC & PD.ZMin.ToString
        s = s & TC & PD.ZMax.ToString
        s = s & TC & PD.XAxisSet.ToString
        s = s & TC & PD.YAxisSet.ToString
        s = s & TC & PD.ZAxisSet.ToString
        s = s & TC & PD.Line1Vert.ToString
        s = s & TC & PD.Line2Vert.ToString
        s = s & TC & PD.Line1Hort.ToString
        s = s & TC & PD.Line2Hort.ToString
        s = s & TC & PD.NumGroups.ToString
        s = s & TC & PD.NumGroupVars.ToString
        ' MaxGroupVars is only recorded. The loop below is bounded by NumGroupVars.
        s = s & TC & PD.MaxGroupVars.ToString
        Dim i As Integer = 0
        ' Unlike most loops here, this one starts at 1, so GroupVars(0) is never written and
        ' NumGroupVars = 0 writes no entries. NumGroupVars = 3 writes indices 1, 2 and 3.
        For i = 1 To PD.NumGroupVars
            s = s & TC & PD.GroupVars(i).ToString
        Next i
        s = s & TC & PD.DataLabelVar.ToString
        s = s & TC & PD.RadiusVar.ToString
        s = s & TC & PD.RadiusPctMin.ToString
        s = s & TC & PD.RadiusPctMax.ToString
        s = s & TC & PD.Xadd.ToString
        s = s & TC & PD.Yadd.ToString
        s = s & TC & PD.Xpower.ToString
        s = s & TC & PD.Ypower.ToString
        s = s & TC & PD.Xprobscale.ToString
        s = s & TC & PD.Yprobscale.ToString
        s = s & TC & PD.YProbshape.ToString
        s = s & TC & PD.XProbShape.ToString
        Return s
    End Function

#End Region

#Region "GraphPad/SG_CV/Main/SaveOptionsString/Titles"

    ''' <summary>
    ''' Writes nine fixed title lines, then the comment count, then the comments.
    ''' </summary>
    Public Function DescribeTitles(ByRef T As Charting2.TitlesStructure) As String
        Dim TC As String = StringTable5.GetResourceId(1449022)
        Dim s As String
        s = T.Version.ToString
        s = s & TC & SerializeTextLine(T.DataPoint)
        s = s & TC & SerializeTextLine(T.TitleLeft1)
        s = s & TC & SerializeTextLine(T.TitleLeft2)
        s = s & TC & SerializeTextLine(T.TitleRight1)
        s = s & TC & SerializeTextLine(T.TitleRight2)
        s = s & TC & SerializeTextLine(T.TitleBottom1)
        s = s & TC & SerializeTextLine(T.TitleBottom2)
        s = s & TC & SerializeTextLine(T.TitleTop1)
        s = s & TC & SerializeTextLine(T.TitleTop2)
        s = s & TC & T.NumComments.ToString
        Dim i As Integer = 0
        ' Starts at 1, so NumComments = 3 writes Comments(1) to Comments(3), Comments(0) is
        ' skipped, and a count of 0 adds nothing.
        For i = 1 To T.NumComments
            s = s & TC & SerializeTextLine(T.Comments(i))
        Next
        Return s
    End Function

#End Region

#Region "GraphPad/SG_CV/Main/SaveOptionsString/Meta"

    ''' <summary>
    ''' Fixed length: the version plus 31 fields, with no loops or nested strings. Each field's
    ''' position alone identifies it.
    ''' </summary>
    Public Function DescribeMeta(ByRef Meta As Charting2.MetaType) As String
        Dim TC As String = StringTable5.GetResourceId(1449029)
        Dim X As String
        X = Meta.Version.ToString
        X = X & TC & Meta.AxisTop.ToString
        X = X & TC & Meta.AxisBottom.ToString
        X = X & TC & Meta.AxisLeft.ToString
        X = X & TC & Meta.AxisRight.ToString
        X = X & TC & Meta.ExtendXLeft.ToString
        X = X & TC & Meta.ExtendXRight.ToString
        X = X & TC & Meta.ExtendXLeftActive.ToString
        X = X & TC & Meta.ExtendXRightActive.ToString
        X = X & TC & Meta.ExtendYTop.ToString
        X = X & TC & Meta.ExtendYBottom.ToString
        X = X & TC & Meta.ExtendYTopActive.ToString
        X = X & TC & Meta.ExtendYBottomActive.ToString
        X = X & TC & Meta.Bottom.ToString
        X = X & TC & Meta.LegendTop.ToString
        X = X & TC & Meta.LegendLeft.ToString
        X = X & TC & Meta.LegendLength.ToString
        X = X & TC & Meta.Placement.ToString
        X = X & TC & Meta.RightEdge.ToString
        X = X & TC & Meta.ShowAxisLeft.ToString
        X = X & TC & Meta.ShowAxisRight.ToString
        X = X & TC & Meta.ShowAxisTop.ToString
        X = X & TC & Meta.ShowAxisBottom.ToString
        X = X & TC & Meta.ShowLegend.ToString
        X = X & TC & Meta.TitleTop1.ToString
        X = X & TC & Meta.TitleTop2.ToString
        X = X & TC & Meta.TitleBottom1.ToString
        X = X & TC & Meta.TitleBottom2.ToString
        X = X & TC & Meta.TitleLeft1.ToString
        X = X & TC & Meta.TitleLeft2.ToString
        X = X & TC & Meta.TitleRight1.ToString
        X = X & TC & Meta.TitleRight2.ToString
        Return X
    End Function

#End Region

#Region "GraphPad/SG_CV/Main/SaveOptionsString/Ref"

    ''' <summary>
    ''' The version is read before the separator is fetched. This order does not change the output,
    ''' because the first field has no separator before it.
    ''' </summary>
    Public Function DescribeReference(ByRef Ref As Charting2.RefStructure) As String
        Dim S As String = Ref.Version.ToString
        Dim TC As String = StringTable5.GetResourceId(1449036)
        S = S & TC & Ref.Active.ToString
        S = S & TC & Ref.Characters.ToString
        S = S & TC & Ref.DecimalsIn.ToString
        S = S & TC & Ref.ExtendMinorTicks.ToString
        S = S & TC & SerializeTextLine(Ref.Label)
        ' MaxHold and the other text fields on nearby lines (MaxLineStr, MaxRefPtStr, MinHold,
        ' MinLineStr, MinRefPtStr, MajorList, MinorList) are appended directly without ToString.
        S = S & TC & Ref.MaxHold
        S = S & TC & Ref.MaxLineStr
        S = S & TC & Ref.MaxRefPtStr
        S = S & TC & Ref.Maximum.ToString
        S = S & TC & Ref.MinHold
        S = S & TC & Ref.MinLineStr
        S = S & TC & Ref.MinRefPtStr
        S = S & TC & Ref.Minimum.ToString
        S = S & TC & Ref.MajorCountIn.ToString
        S = S & TC & Ref.MajorList
        S = S & TC & Ref.MajorUnitIn.ToString
        S = S & TC & Ref.MajorUnitType.ToString
        S = S & TC & Ref.MajorType.ToString
        S = S & TC & Ref.MinorCountIn.ToString
        S = S & TC & Ref.MinorList
        S = S & TC & Ref.MinorType.ToString
        S = S & TC & Ref.Position.ToString
        S = S & TC & Ref.Rotation.ToString
        S = S & TC & Ref.Type.ToString
        S = S & TC & Ref.NumRefs.ToString
        Dim i As Integer = 0
        ' Inclusive from 0, writing a value and a label for each index. For example, NumRefs = 1
        ' gives two pairs, which is four fields. RefValue and RefLab must each hold at least
        ' NumRefs + 1 elements.
        For i = 0 To Ref.NumRefs
            S = S & TC & Ref.RefValue(i)
            S = S & TC & Ref.RefLab(i)
        Next
        Return S
    End Function

#End Region

    ''' <summary>
    ''' The output nests the strings of nearly every other function here in a fixed order. Changing
    ''' the layout of any nested function shifts every field that follows it in the scatter-plot
    ''' string.
    ''' </summary>
    Public Function DescribeScatterPlot(ByRef SP As Charting2.ScatterPlotType) As String
        '******* ******* ******* ******* ******* ******* ******* ******* *)
        'This function creates the save options string for a Scatter Plot .
        '******* ******* ******* ******* ******* ******* ******* ******* *)
        Dim TC As String = StringTable5.GetResourceId(1449043)
        ' The single counter i is reused by every loop below. Each loop resets it at its start.
        Dim i As Integer = 0
        Dim S As String = SP.Version.ToString
        ' The array counts are written up front, before the arrays they govern. NumLines bounds
        ' the line loop and NumOrder bounds the order loop. NumItems, NumSyms and NumSymRefs are
        ' recorded but bound no loop in this function.
        S = S & TC & SP.NumItems.ToString
        S = S & TC & SP.NumLines.ToString
        S = S & TC & SP.NumOrder.ToString
        S = S & TC & SP.NumSyms.ToString
        S = S & TC & SP.NumSymRefs.ToString
        S = S & TC & SerializeAxisParms(SP.AxisTop)
        S = S & TC & SerializeAxisParms(SP.AxisBottom)
        S = S & TC & SerializeAxisParms(SP.AxisLeft)
        S = S & TC & SerializeAxisParms(SP.AxisRight)
        S = S & TC & SerializeBorderBoxPlot(SP.BorderBoxHort)
        S = S & TC & SerializeBorderBoxPlot(SP.BorderBoxVert)
        S = S & TC & SerializeBorderDotPlot(SP.BorderDotHort)
        S = S & TC & SerializeBorderDotPlot(SP.BorderDotVert)
        S = S & TC & SerializeBorderDTrace(SP.BorderDTraceHort)
        S = S & TC & SerializeBorderDTrace(SP.BorderDTraceVert)
        S = S & TC & SerializeBorderHisto(SP.BorderHistoHort)
        S = S & TC & SerializeBorderHisto(SP.BorderHistoVert)
        ' Both border-order arrays always contribute exactly four values each, indices 0 to 3,
        ' whatever counts are set elsewhere.
        For i = 0 To 3
            S = S & TC & SP.BorderOrderHort(i).ToString
        Next i
        For i = 0 To 3
            S = S & TC & SP.BorderOrderVert(i).ToString
        Next i
        S = S & TC & DescribeLine(SP.CLInd)
        S = S & TC & DescribeLine(SP.CLMean)
        S = S & TC & DescribeLine(SP.ConnLine)
        S = S & TC & SerializeBar(SP.DataBarLeft)
        S = S & TC & SerializeBar(SP.DataBarRight)
        S = S & TC & SerializeBar(SP.DataBarTop)
        S = S & TC & SerializeBar(SP.DataBarBottom)
        S = S & TC & DescribeLine(SP.DataLineLeft)
        S = S & TC & DescribeLine(SP.DataLineRight)
        S = S & TC & DescribeLine(SP.DataLineTop)
        S = S & TC & DescribeLine(SP.DataLineBottom)
        S = S & TC & SerializeTickmark(SP.DataTickLeft)
        S = S & TC & SerializeTickmark(SP.DataTickRight)
        S = S & TC & SerializeTickmark(SP.DataTickTop)
        S = S & TC & SerializeTickmark(SP.DataTickBottom)
        ' Starts at 1, so Line(0) is never written and NumLines = 0 writes no line entries. Each
        ' entry goes through SerializeActiveLine rather than DescribeLine.
        For i = 1 To SP.NumLines
            S = S & TC & SerializeActiveLine(SP.Line(i))
        Next i
        S = S & TC & DescribeLine1(SP.Line1Hort)
        S = S & TC & DescribeLine1(SP.Line1Vert)
        S = S & TC & DescribeLine1(SP.Line2Hort)
        S = S & TC & DescribeLine1(SP.Line2Vert)
        S = S & TC & DescribeTitles(SP.Labs)
        ' The whole legend string, including its four variable-length label sections, is embedded
        ' here as one span.
        S = S & TC & DescribeLegend(SP.Legend)
        S = S & TC & DescribeLine(SP.Lowess)
        S = S & TC & DescribeLine(SP.MeanLineHort)
        S = S & TC & DescribeLine(SP.MeanLineVert)
        S = S & TC & DescribeLine(SP.MedSmooth)
        S = S & TC & DescribeMeta(SP.Meta)
        ' The upper bound is inclusive, so NumOrder = 4 writes five values, Order(0) to Order(4).
        For i = 0 To SP.NumOrder
            S = S & TC & SP.Order(i).ToString
        Next
        S = S & TC & DescribePlotData(SP.PD)
        S = S & TC & DescribeLine(SP.Poly)
        S = S & TC & DescribeLine(SP.RegLine)
        S = S & TC & DescribeLine(SP.ResidLine)
        S = S & TC & DescribeLine(SP.Spline)
        S = S & TC & SerializeSunFlower(SP.Sun)
        ' The main symbols and the extra symbols use the same serializer, so they share one layout
        ' in consecutive positions.
        S = S & TC & SerializeSymbolGroups(SP.Symbols)
        S = S & TC & SerializeSymbolGroups(SP.ExtraSymbols)
        S = S & TC & SP.Xfactor.ToString
        S = S & TC & SP.Yfactor.ToString
        ' The data limits are the last field. Nothing follows them, so the string ends without a
        ' trailing separator.
        S = S & TC & SerializeDataLimits(SP.Ex)
        Return S
    End Function

End Module
End Namespace
