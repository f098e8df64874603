' Converts chart styling structures to and from single text lines whose fields are separated by
' bpv_delimit. Each Serialize function starts with Version and appends the fields in a fixed
' order. Nested structures are added through the other serializers and describers, and each result
' is inserted as one piece. Each Deserialize sub splits the line on the same delimiter and
' compares the piece count with the number of fields it reads. If there are too few pieces it
' resets the structure to defaults; otherwise it assigns the fields in sequence from SA(1).
' Structures are passed ByRef and changed in place, so field order is the format and a reordered
' field changes how every stored line is read.
Imports RENLEVO1.SFIO
Imports RENLEVO1.SFData

Namespace Charting

Partial Module PlotParameterReader
    ''' <summary>
    ''' Writes eight pieces: Version, Active, the line group description, the line-end description,
    ''' the petal limit and the three bin counts. Every piece after the first is preceded by
    ''' bpv_delimit, so the line has no leading or trailing delimiter.
    ''' </summary>
    Public Function SerializeSunFlower(ByRef S As Charting2.SunFlowerStructure) As String
        Dim Line As String
        Dim Ptr As String
        Line = S.Version.ToString
        Ptr = bpv_delimit
        Line = Line & Ptr & S.Active.ToString
        Line = Line & Ptr & DescribeLineGroups(S.Line)
        Line = Line & Ptr & DescribeLineAddEnds(S.LineAddEnds)
        Line = Line & Ptr & S.MaxPetals.ToString
        Line = Line & Ptr & S.NumXBins.ToString
        Line = Line & Ptr & S.NumYBins.ToString
        Line = Line & Ptr & S.NumZBins.ToString
        Return Line
    End Function
    ''' <summary>
    ''' Writes sixteen pieces. The Shape members are split into two groups: Value, FontName and Text
    ''' come before the fill, while ShapeType, CharacterSet, CodePage and Alphabet come at the end
    ''' after the two transparencies.
    ''' </summary>
    Public Function SerializeSymbol(ByRef S As Charting2.SymbolStructure) As String
        Dim Line As String
        Dim Ptr As String
        Ptr = bpv_delimit
        Line = S.Version.ToString
        Line = Line & Ptr & S.BorderWidth.ToString
        Line = Line & Ptr & S.FontSize.ToString
        Line = Line & Ptr & S.PcntSize.ToString
        Line = Line & Ptr & S.Radius.ToString
        ' The border colour is stored as its packed ARGB integer, so alpha is kept with RGB; for
        ' example, opaque red is written as -65536.
        Line = Line & Ptr & S.BorderColor.ToArgb.ToString
        Line = Line & Ptr & S.Shape.Value.ToString
        Line = Line & Ptr & S.Shape.FontName
        Line = Line & Ptr & S.Shape.Text
        Line = Line & Ptr & SerializeFill(S.Fill)
        Line = Line & Ptr & S.BorderColorTransparency.ToString
        Line = Line & Ptr & S.FillTransparency.ToString
        Line = Line & Ptr & S.Shape.ShapeType.ToString
        Line = Line & Ptr & S.Shape.CharacterSet.ToString
        Line = Line & Ptr & S.Shape.CodePage.ToString
        Line = Line & Ptr & S.Shape.Alphabet.ToString
        Return Line
    End Function
    ''' <summary>
    ''' The line is laid out as Version, NumGroups and NumRefs, then one serialized symbol per
    ''' group, then one Value entry per group. After that come three pieces per reference (Active,
    ''' LocationX, LocationY), and ShowSymbols comes last.
    ''' </summary>
    Public Function SerializeSymbolGroups(ByRef S As Charting2.SymbolGroupsStructure) As String
        Dim Line As String
        Dim Ptr As String
        Dim J As Integer
        Ptr = bpv_delimit
        Line = S.Version.ToString
        ' Because S is ByRef, this overwrites the caller's NumGroups with the highest index, not
        ' the count. With 3 groups, NumGroups becomes 2 and the loops run J = 0..2; an empty Group
        ' gives -1 and both group loops are skipped.
        S.NumGroups = S.Group.Count - 1
        Line = Line & Ptr & S.NumGroups.ToString
        Line = Line & Ptr & S.NumRefs.ToString
        For J = 0 To S.NumGroups
            Line = Line & Ptr & SerializeSymbol(S.Group(J))
        Next
        ' Value is indexed with the same bound as Group, so it must hold at least Group.Count
        ' entries.
        For J = 0 To S.NumGroups
            Line = Line & Ptr & S.Value(J)
        Next
        ' References are 1-based, unlike groups: NumRefs = 2 writes Ref(1) and Ref(2), and Ref(0)
        ' is never written. NumRefs is written as stored, not recomputed from Ref, and when it is
        ' 0 no reference pieces are written.
        For J = 1 To S.NumRefs
            Line = Line & Ptr & S.Ref(J).Active.ToString
            Line = Line & Ptr & S.Ref(J).LocationX
            Line = Line & Ptr & S.Ref(J).LocationY
        Next
        Line = Line & Ptr & S.ShowSymbols.ToString
        Return Line
    End Function
    ''' <summary>
    ''' Writes eight pieces: Version, then the brush, pen, font number, radius, text, type and fill.
    ''' </summary>
    Public Function SerializeSymbolDefinition(ByRef S As Charting2.SymType) As String
        Dim Line As String
        Dim Ptr As String
        Ptr = bpv_delimit
        Line = S.Version.ToString
        Line = Line & Ptr & SerializeBrush(S.Brsh)
        Line = Line & Ptr & DescribePen(S.PN)
        Line = Line & Ptr & S.Fontnum.ToString
        Line = Line & Ptr & S.Radius.ToString
        Line = Line & Ptr & S.Text
        Line = Line & Ptr & S.Type.ToString
        Line = Line & Ptr & SerializeFill(S.Fill)
        Return Line
    End Function
    ''' <summary>
    ''' Writes fifteen pieces. After Version, the members follow the alphabetical order of their
    ''' names, from Active to VertAlign.
    ''' </summary>
    Public Function SerializeTextLine(ByRef S As Charting2.TextLineStructure) As String
        Dim Line As String
        Dim Ptr As String
        Line = S.Version.ToString
        Ptr = bpv_delimit
        Line = Line & Ptr & S.Active.ToString
        Line = Line & Ptr & S.Color.ToString
        Line = Line & Ptr & SerializeFont(S.Font)
        Line = Line & Ptr & S.HortAlign.ToString
        Line = Line & Ptr & S.LocationH
        Line = Line & Ptr & S.LocationV
        Line = Line & Ptr & S.MarginAbove.ToString
        Line = Line & Ptr & S.MarginBelow.ToString
        Line = Line & Ptr & S.Rotation.ToString
        Line = Line & Ptr & S.ShiftH.ToString
        Line = Line & Ptr & S.ShiftV.ToString
        Line = Line & Ptr & S.Text
        Line = Line & Ptr & S.Transparency
        Line = Line & Ptr & S.VertAlign.ToString
        Return Line
    End Function
    ''' <summary>
    ''' Writes eight pieces: Version, Active, AxisFill, the serialized TickFill, Width, Length,
    ''' Position and Transparency.
    ''' </summary>
    Public Function SerializeTickmark(ByRef S As Charting2.TickmarkStructure) As String
        Dim Line As String
        Dim Ptr As String
        Line = S.Version.ToString
        Ptr = bpv_delimit
        Line = Line & Ptr & S.Active.ToString
        Line = Line & Ptr & S.AxisFill.ToString
        Line = Line & Ptr & SerializeFill(S.TickFill)
        Line = Line & Ptr & S.Width.ToString
        Line = Line & Ptr & S.Length.ToString
        Line = Line & Ptr & S.Position.ToString
        Line = Line & Ptr & S.Transparency.ToString
        Return Line
    End Function
    ''' <summary>
    ''' Writes six pieces: Version, Type, Length, Number, Width and Unit.
    ''' </summary>
    Public Function SerializeTickParameters(ByRef S As Charting2.TickParmsType) As String
        Dim Line As String
        Dim Ptr As String
        Line = S.Version.ToString
        Ptr = bpv_delimit
        Line = Line & Ptr & S.Type.ToString
        Line = Line & Ptr & S.Length.ToString
        Line = Line & Ptr & S.Number.ToString
        Line = Line & Ptr & S.Width.ToString
        Line = Line & Ptr & S.Unit.ToString
        Return Line
    End Function
    ''' <summary>
    ''' Each nested part (the density trace, median symbol, five-number summary and the two line
    ''' descriptions) takes exactly one piece position after Version.
    ''' </summary>
    Public Function SerializeViolinPlot(ByRef S As Charting2.ViolinType) As String
        Dim Line As String
        Dim Ptr As String
        Line = S.Version.ToString
        Ptr = bpv_delimit
        Line = Line & Ptr & SerializeDensityTrace(S.Dtrace)
        Line = Line & Ptr & SerializeSymbol(S.MedianSym)
        Line = Line & Ptr & SerializeFiveNumberSummary(S.Fns)
        Line = Line & Ptr & DescribeLine(S.IQRLine)
        Line = Line & Ptr & DescribeLine(S.AdjValueLine)
        Return Line
    End Function
    ''' <summary>
    ''' Reads eight fields, SA(1) through SA(8), so a line with seven or fewer pieces takes the
    ''' reset branch. Pieces beyond the eighth are ignored. Each J += 1 advances one piece, so the
    ''' reading order is the statement order.
    ''' </summary>
    Public Sub DeserializeActiveLine(ByRef Line As String, ByRef S As Charting2.ActiveLineStructure)
        Dim N As Integer
        Dim J As Integer
        ' SA is seeded with one entry before the split. None of the readers here read SA(0); the
        ' first field is always SA(1).
        Dim SA() As String = {StringTable5.GetResourceId(2779)}
        N = TextUtilities.SplitByString(Line, bpv_delimit, SA)
        If N <= 7 Then
            S.Version = 0
            S.Active = 0
            ParseLineGroups(bi_clear, S.Line)
            ' In the reset branch, the four coordinate members are set to bi_clear itself. Only
            ' LineAddEnds.Active is zeroed, so its other members keep whatever the caller's
            ' structure already held.
            S.X1 = bi_clear
            S.X2 = bi_clear
            S.Y1 = bi_clear
            S.Y2 = bi_clear
            S.LineAddEnds.Active = 0
        Else
            J = 0
            ' Numeric pieces go through ParseDoubleOrZero and then CInt. CInt rounds halves to
            ' even (2.5 becomes 2, 3.5 becomes 4) and throws OverflowException for values outside
            ' the Integer range.
            J += 1 : S.Version = CInt(RenderHelpers.ParseDoubleOrZero(SA(J)))
            J += 1 : S.Active = CInt(RenderHelpers.ParseDoubleOrZero(SA(J)))
            J += 1 : ParseLineGroups(SA(J), S.Line)
            J += 1 : ParseLineAddEnds(SA(J), S.LineAddEnds)
            J += 1 : S.X1 = SA(J)
            J += 1 : S.X2 = SA(J)
            J += 1 : S.Y1 = SA(J)
            J += 1 : S.Y2 = SA(J)
        End If
    End Sub
    ''' <summary>
    ''' Reads four fields. With three or fewer pieces, Version and Type are reset to 0, TickLength
    ''' to 1, and the pen parser is given bi_clear.
    ''' </summary>
    Public Sub DeserializeAdjacentValueLine(ByRef Line As String, ByRef S As Charting2.AdjValueType)
        Dim N As Integer
        Dim J As Integer
        Dim SA() As String = {StringTable5.GetResourceId(2779)}
        N = TextUtilities.SplitByString(Line, bpv_delimit, SA)
        If N <= 3 Then
            S.Version = 0
            ParsePen(bi_clear, S.PN)
            S.Type = 0
            S.TickLength = 1
        Else
            J = 0
            J += 1 : S.Version = CInt(RenderHelpers.ParseDoubleOrZero(SA(J)))
            J += 1 : ParsePen(SA(J), S.PN)
            J += 1 : S.Type = CInt(RenderHelpers.ParseDoubleOrZero(SA(J)))
            J += 1 : S.TickLength = CInt(RenderHelpers.ParseDoubleOrZero(SA(J)))
        End If
    End Sub
    ''' <summary>
    ''' Reads five fields, so four or fewer pieces reset every member to zero.
    ''' </summary>
    Public Sub DeserializeBarWidth(ByRef Line As String, ByRef S As Charting2.BarWidthType)
        Dim J As Integer
        Dim N As Integer
        Dim SA() As String = {StringTable5.GetResourceId(2779)}
        N = TextUtilities.SplitByString(Line, bpv_delimit, SA)
        If N <= 4 Then
            S.Version = 0
            S.Type = 0
            S.Amount = 0
            S.Amounthold = 0
            S.PercentEmpty = 0.0
        Else
            J = 0
            J += 1 : S.Version = CInt(RenderHelpers.ParseDoubleOrZero(SA(J)))
            J += 1 : S.Type = CInt(RenderHelpers.ParseDoubleOrZero(SA(J)))
            J += 1 : S.Amount = CInt(RenderHelpers.ParseDoubleOrZero(SA(J)))
            J += 1 : S.Amounthold = CInt(RenderHelpers.ParseDoubleOrZero(SA(J)))
            ' PercentEmpty is the only Double here, so it is read with CDbl and keeps its
            ' fraction, while the other fields are rounded by CInt.
            J += 1 : S.PercentEmpty = CDbl(RenderHelpers.ParseDoubleOrZero(SA(J)))
        End If
    End Sub
    ''' <summary>
    ''' Reads 31 fields, which follow Version in the alphabetical order of the member names, so 30
    ''' or fewer pieces reset the whole axis. Each nested member takes exactly one piece and is
    ''' handed to its own reader.
    ''' </summary>
    Public Sub DeserializeAxisParameters(ByRef Line As String, ByRef S As Charting2.AxisParmsType)
        Dim N As Integer
        Dim J As Integer
        Dim SA() As String = {StringTable5.GetResourceId(2779)}
        N = TextUtilities.SplitByString(Line, bpv_delimit, SA)
        If N <= 30 Then
            S.Version = 0
            S.Active = 0
            S.Begin = 0
            S.Color = 0
            S.CrossesAxis = bi_clear
            DeserializeBarZeroStyle(bi_clear, S.DataBar)
            ReadDataTickmarkSettings(bi_clear, S.DataTick)
            S.DataTickLength = 0
            S.EndPt = 0
            ParseGridParms(bi_clear, S.GridMajor)
            ParseGridParms(bi_clear, S.GridMinor)
            ParseTextLine(bi_clear, S.Label)
            S.Level1 = 0
            S.Level2 = 0
            ParseLineGroups(bi_clear, S.Line)
            ' The reset defaults are not all zero: LineAddEnds.Active becomes 1, LogBaseId 8 and
            ' Scale 1, while both add-to flags and both limits become 0.
            S.LineAddEnds.Active = 1
            S.LineAddEnds.AddToStart = 0
            S.LineAddEnds.AddToEnd = 0
            S.LogBaseId = 8
            S.LogFormat = 0
            S.LogScaleActive = 0
            S.Maximum = 0.0#
            S.Minimum = 0.0#
            S.PositionLabel = 0
            S.ProbScale = 0
            S.ProbShape = 0.0#
            ReadAxisSettings(bi_clear, S.Ref)
            S.RotationLabel = 0
            S.Scale = 1
            ParseTickmark(bi_clear, S.TickMajor)
            ParseTickmark(bi_clear, S.TickMinor)
            S.WhichAxis = 0
            S.Width = 0
        Else
            J = 0
            J += 1 : S.Version = CInt(RenderHelpers.ParseDoubleOrZero(SA(J)))
            J += 1 : S.Active = CInt(RenderHelpers.ParseDoubleOrZero(SA(J)))
            J += 1 : S.Begin = CInt(RenderHelpers.ParseDoubleOrZero(SA(J)))
            J += 1 : S.Color = CInt(RenderHelpers.ParseDoubleOrZero(SA(J)))
            ' CrossesAxis keeps the raw piece text without numeric parsing, just as the reset
            ' branch stores bi_clear in it directly.
            J += 1 : S.CrossesAxis = SA(J)
            ' The whole piece goes to DeserializeBarZeroStyle, which applies its own ten-field
            ' rule to it.
            J += 1 : DeserializeBarZeroStyle(SA(J), S.DataBar)
            J += 1 : ReadDataTickmarkSettings(SA(J), S.DataTick)
            J += 1 : S.DataTickLength = CInt(RenderHelpers.ParseDoubleOrZero(SA(J)))
            J += 1 : S.EndPt = CInt(RenderHelpers.ParseDoubleOrZero(SA(J)))
            J += 1 : ParseGridParms(SA(J), S.GridMajor)
            J += 1 : ParseGridParms(SA(J), S.GridMinor)
            J += 1 : ParseTextLine(SA(J), S.Label)
            J += 1 : S.Level1 = CInt(RenderHelpers.ParseDoubleOrZero(SA(J)))
            J += 1 : S.Level2 = CInt(RenderHelpers.ParseDoubleOrZero(SA(J)))
            J += 1 : ParseLineGroups(SA(J), S.Line)
            J += 1 : ParseLineAddEnds(SA(J), S.LineAddEnds)
            J += 1 : S.LogBaseId = CInt(RenderHelpers.ParseDoubleOrZero(SA(J)))
            J += 1 : S.LogFormat = CInt(RenderHelpers.ParseDoubleOrZero(SA(J)))
            J += 1 : S.LogScaleActive = CInt(RenderHelpers.ParseDoubleOrZero(SA(J)))
            J += 1 : S.Maximum = CDbl(RenderHelpers.ParseDoubleOrZero(SA(J)))
            J += 1 : S.Minimum = CDbl(RenderHelpers.ParseDoubleOrZero(SA(J)))
            J += 1 : S.PositionLabel = CInt(RenderHelpers.ParseDoubleOrZero(SA(J)))
            J += 1 : S.ProbScale = CInt(RenderHelpers.ParseDoubleOrZero(SA(J)))
            J += 1 : S.ProbShape = CDbl(RenderHelpers.ParseDoubleOrZero(SA(J)))
            J += 1 : ReadAxisSettings(SA(J), S.Ref)
            J += 1 : S.RotationLabel = CInt(RenderHelpers.ParseDoubleOrZero(SA(J)))
            J += 1 : S.Scale = CInt(RenderHelpers.ParseDoubleOrZero(SA(J)))
            J += 1 : ParseTickmark(SA(J), S.TickMajor)
            J += 1 : ParseTickmark(SA(J), S.TickMinor)
            J += 1 : S.WhichAxis = CInt(RenderHelpers.ParseDoubleOrZero(SA(J)))
            J += 1 : S.Width = CInt(RenderHelpers.ParseDoubleOrZero(SA(J)))
        End If
    End Sub
    ''' <summary>
    ''' Reads ten fields, from SA(1) through SA(10).
    ''' </summary>
    Public Sub DeserializeBarZeroStyle(ByRef Line As String, ByRef S As Charting2.Bar0Type)
        Dim J As Integer
        Dim N As Integer
        Dim SA() As String = {StringTable5.GetResourceId(2779)}
        N = TextUtilities.SplitByString(Line, bpv_delimit, SA)
        ' With 9 or fewer pieces, every field is reset, including the nested bar width, both fills
        ' and both symbol structures.
        If N <= 9 Then
            S.Version = 0
            S.Active = 0
            DeserializeBarWidth(bi_clear, S.BarWidth)
            S.BorderColor = 0
            S.BorderColor1 = 0
            ReadFillSettings(bi_clear, S.Fill)
            ReadFillSettings(bi_clear, S.Fill1)
            S.Position = 0
            ParseSymbolType(bi_clear, S.Sym)
            ReadSymbolSettings(bi_clear, S.Symbol)
        Else
            J = 0
            J += 1 : S.Version = CInt(RenderHelpers.ParseDoubleOrZero(SA(J)))
            J += 1 : S.Active = CInt(RenderHelpers.ParseDoubleOrZero(SA(J)))
            ' The bar width piece goes to DeserializeBarWidth, which needs at least five
            ' sub-fields or resets every bar width member to zero.
            J += 1 : DeserializeBarWidth(SA(J), S.BarWidth)
            J += 1 : S.BorderColor = CInt(RenderHelpers.ParseDoubleOrZero(SA(J)))
            J += 1 : S.BorderColor1 = CInt(RenderHelpers.ParseDoubleOrZero(SA(J)))
            J += 1 : ReadFillSettings(SA(J), S.Fill)
            J += 1 : ReadFillSettings(SA(J), S.Fill1)
            J += 1 : S.Position = CInt(RenderHelpers.ParseDoubleOrZero(SA(J)))
            ' Sym and Symbol are separate members filled from consecutive pieces by different
            ' parsers, ParseSymbolType and ReadSymbolSettings. Swapping these two lines would hand
            ' each parser the other's text.
            J += 1 : ParseSymbolType(SA(J), S.Sym)
            J += 1 : ReadSymbolSettings(SA(J), S.Symbol)
        End If
    End Sub
    ''' <summary>
    ''' Reads ten fields. Unlike the other readers, its reset branch does not assign the members one
    ''' by one.
    ''' </summary>
    Public Sub DeserializeBarStyle(ByRef Line As String, ByRef S As Charting2.BarType)
        Dim Fill As Charting2.FillStructure
        Dim J As Integer
        Dim N As Integer
        Dim SA() As String = {StringTable5.GetResourceId(2779)}
        N = TextUtilities.SplitByString(Line, bpv_delimit, SA)
        If N <= 9 Then
            ' Fill is a local that SetArgbToWhiteGradient fills from the blue ARGB value.
            ' ApplyBarStyle then receives Color.Blue, this fill, the literal arguments and S,
            ' which is the only place the defaults for S come from on this path.
            PlotHelpers.SetArgbToWhiteGradient(Fill, Color.Blue.ToArgb)
            PlotHelpers.ApplyBarStyle(0, Color.Blue.ToArgb, 0, 2, 1, Fill, 0, 2, 10, S)
        Else
            J = 0
            J += 1 : S.Version = CInt(RenderHelpers.ParseDoubleOrZero(SA(J)))
            J += 1 : S.Active = CInt(RenderHelpers.ParseDoubleOrZero(SA(J)))
            J += 1 : S.BorderColor = CInt(RenderHelpers.ParseDoubleOrZero(SA(J)))
            J += 1 : S.BorderColorTransparency = CInt(RenderHelpers.ParseDoubleOrZero(SA(J)))
            J += 1 : S.BorderType = CInt(RenderHelpers.ParseDoubleOrZero(SA(J)))
            J += 1 : S.BorderWidth = CInt(RenderHelpers.ParseDoubleOrZero(SA(J)))
            ' The fill piece sits between BorderWidth and FillTransparency and is parsed whole by
            ' ReadFillSettings.
            J += 1 : ReadFillSettings(SA(J), S.Fill)
            J += 1 : S.FillTransparency = CInt(RenderHelpers.ParseDoubleOrZero(SA(J)))
            J += 1 : S.FillType = CInt(RenderHelpers.ParseDoubleOrZero(SA(J)))
            J += 1 : S.Width = CInt(RenderHelpers.ParseDoubleOrZero(SA(J)))
        End If
    End Sub
End Module
End Namespace
