' Turns delimited text blocks back into chart setting structures: axis settings, a whole scatter
' plot, sunflower bins, single symbols and symbol groups. Each reader splits its text with its own
' separator from StringTable5 and compares the count with a threshold. Below the threshold it
' fills defaults and returns; otherwise it walks the values with a cursor that starts at index 1
' and moves once per field, in a fixed order that must match how the text was produced. Nested
' settings arrive as one value each and go to another reader, so a scatter plot block holds
' symbol-group blocks, which hold symbol blocks. Before each variable-length list, RequireValues
' checks that enough values remain.
Namespace Charting
Partial Friend Module PlotParameterReader
    ''' <summary>
    ''' Fills an axis from 26 fixed fields, the last being NumRefs, followed by NumRefs pairs of
    ''' reference value and label. Fields are written straight into the ByRef structure, so if
    ''' RequireValues throws, the fields read before it keep their new values.
    ''' </summary>
    Public Sub ReadAxisSettings(ByRef TextIn As String, ByRef Axis As Charting2.RefStructure)

        Dim Count As Integer
        Dim CountIn As Integer
        Dim Y As Integer
        Dim Values() As String = {StringTable5.GetResourceId(2779)}

        ' The count returned by SplitByString drives every threshold and RequireValues check
        ' below; Values.Length is never consulted.
        CountIn = TextUtilities.SplitByString(TextIn, StringTable5.GetResourceId(1449036), Values)

        Select Case CountIn
            ' A block of 25 or fewer values is not read at all. The axis gets defaults instead:
            ' range 0 to 1, and ten reference points valued 1 to 10 with blank labels.
            Case Is <= 25
                Axis.Version = 0
                Axis.Active = 0
                Axis.Characters = 8
                Axis.DecimalsIn = 0
                Axis.ExtendMinorTicks = 1
                ' The default label comes from running ParseTextLine on a string-table entry, the
                ' same routine used for a stored label, rather than from setting label fields one
                ' by one.
                ParseTextLine(StringTable5.GetResourceId(80413), Axis.Label)
                Axis.MaxHold = "" : Axis.MaxLineStr = "" : Axis.MaxRefPtStr = ""
                Axis.Maximum = 1
                Axis.MinHold = "" : Axis.MinLineStr = "" : Axis.MinRefPtStr = ""
                Axis.Minimum = 0
                Axis.MajorCountIn = 2 : Axis.MajorUnitIn = 0 : Axis.MajorUnitType = 1
                Axis.MajorList = "" : Axis.MajorType = 0
                Axis.MinorCountIn = 2
                Axis.MinorList = "" : Axis.MinorType = 0
                Axis.Position = 0
                Axis.Rotation = 0
                Axis.Type = 0
                Axis.NumRefs = 10
                ' Reference arrays get NumRefs + 1 slots and are filled from index 1, so index 0
                ' stays at its default; the read path below keeps the same 1-based layout.
                ReDim Axis.RefValue(Axis.NumRefs)
                ReDim Axis.RefLab(Axis.NumRefs)
                For Count = 1 To Axis.NumRefs
                    Axis.RefValue(Count) = Count
                    Axis.RefLab(Count) = ""
                Next
                Exit Sub
        End Select

        ' Each field pre-increments the cursor, so the first field comes from Values(1); after
        ' NumRefs, the 26th field, Count is 26.
        Count = 0
        Count += 1 : Axis.Version = CInt(RenderHelpers.ParseDoubleOrZero(Values(Count)))
        Count += 1 : Axis.Active = CInt(RenderHelpers.ParseDoubleOrZero(Values(Count)))
        Count += 1 : Axis.Characters = CInt(RenderHelpers.ParseDoubleOrZero(Values(Count)))
        Count += 1 : Axis.DecimalsIn = CInt(RenderHelpers.ParseDoubleOrZero(Values(Count)))
        Count += 1 : Axis.ExtendMinorTicks = CInt(RenderHelpers.ParseDoubleOrZero(Values(Count)))
        Count += 1 : ParseTextLine(Values(Count), Axis.Label)
        Count += 1 : Axis.MaxHold = Values(Count)
        Count += 1 : Axis.MaxLineStr = Values(Count)
        Count += 1 : Axis.MaxRefPtStr = Values(Count)
        Count += 1 : Axis.Maximum = CDbl(RenderHelpers.ParseDoubleOrZero(Values(Count)))
        Count += 1 : Axis.MinHold = Values(Count)
        Count += 1 : Axis.MinLineStr = Values(Count)
        Count += 1 : Axis.MinRefPtStr = Values(Count)
        Count += 1 : Axis.Minimum = CDbl(RenderHelpers.ParseDoubleOrZero(Values(Count)))
        Count += 1 : Axis.MajorCountIn = CInt(RenderHelpers.ParseDoubleOrZero(Values(Count)))
        Count += 1 : Axis.MajorList = Values(Count)
        Count += 1 : Axis.MajorUnitIn = CDbl(RenderHelpers.ParseDoubleOrZero(Values(Count)))
        Count += 1 : Axis.MajorUnitType = CInt(CDbl(RenderHelpers.ParseDoubleOrZero(Values(Count))))
        Count += 1 : Axis.MajorType = CInt(RenderHelpers.ParseDoubleOrZero(Values(Count)))
        Count += 1 : Axis.MinorCountIn = CInt(RenderHelpers.ParseDoubleOrZero(Values(Count)))
        Count += 1 : Axis.MinorList = Values(Count)
        Count += 1 : Axis.MinorType = CInt(RenderHelpers.ParseDoubleOrZero(Values(Count)))
        Count += 1 : Axis.Position = CInt(RenderHelpers.ParseDoubleOrZero(Values(Count)))
        ' Rotation is converted with CSng directly instead of through ParseDoubleOrZero, so text
        ' that CSng cannot convert raises InvalidCastException here.
        Count += 1 : Axis.Rotation = CSng(Values(Count))
        Count += 1 : Axis.Type = CInt(RenderHelpers.ParseDoubleOrZero(Values(Count)))
        Count += 1 : Axis.NumRefs = CInt(RenderHelpers.ParseDoubleOrZero(Values(Count)))
        ' Each reference takes two values. Example: with 30 values and Count at 26, four remain,
        ' so NumRefs 2 passes and NumRefs 3 (needing 6) throws. The Long product keeps a huge
        ' NumRefs from overflowing Integer.
        RequireValues(CLng(Axis.NumRefs) * 2, Count, CountIn)
        ReDim Axis.RefValue(Axis.NumRefs)
        ReDim Axis.RefLab(Axis.NumRefs)

        For Y = 1 To Axis.NumRefs
            ' Reference values also use CDbl directly, so an empty or non-numeric value raises
            ' InvalidCastException.
            Count += 1 : Axis.RefValue(Y) = CDbl(Values(Count))
            Count += 1 : Axis.RefLab(Y) = Values(Count)
        Next

    End Sub

    ''' <summary>
    ''' Fills a whole scatter plot from one block in which most values are themselves sub-blocks
    ''' passed to their own readers. There are 63 fixed values plus NumLines lines and NumOrder + 1
    ''' order entries, 64 + NumLines + NumOrder in all; for example, NumLines 2 and NumOrder 3 need
    ''' 69 values.
    ''' </summary>
    Public Sub ReadScatterPlotSettings(ByRef TextIn As String, ByRef ScatterPlot As Charting2.ScatterPlotType)

        Dim Count As Integer
        Dim CountIn As Integer
        Dim Y As Integer
        Dim Values() As String = {StringTable5.GetResourceId(2779)}

        CountIn = TextUtilities.SplitByString(TextIn, StringTable5.GetResourceId(1449043), Values)

        Select Case CountIn
            ' Ten or fewer values: PlotHelpers.ApplyDefaults resets the whole structure and
            ' nothing is parsed.
            Case Is <= 10
                PlotHelpers.ApplyDefaults(ScatterPlot)
                Exit Sub
        End Select

        Count = 0
        Count += 1 : ScatterPlot.Version = CInt(RenderHelpers.ParseDoubleOrZero(Values(Count)))
        ' NumLines and NumOrder later size the Line and Order arrays; NumItems, NumSyms and
        ' NumSymRefs are only stored here.
        Count += 1 : ScatterPlot.NumItems = CInt(RenderHelpers.ParseDoubleOrZero(Values(Count)))
        Count += 1 : ScatterPlot.NumLines = CInt(RenderHelpers.ParseDoubleOrZero(Values(Count)))
        Count += 1 : ScatterPlot.NumOrder = CInt(RenderHelpers.ParseDoubleOrZero(Values(Count)))
        Count += 1 : ScatterPlot.NumSyms = CInt(RenderHelpers.ParseDoubleOrZero(Values(Count)))
        Count += 1 : ScatterPlot.NumSymRefs = CInt(RenderHelpers.ParseDoubleOrZero(Values(Count)))
        Count += 1 : DeserializeAxisParameters(Values(Count), ScatterPlot.AxisTop)
        Count += 1 : DeserializeAxisParameters(Values(Count), ScatterPlot.AxisBottom)
        Count += 1 : DeserializeAxisParameters(Values(Count), ScatterPlot.AxisLeft)
        Count += 1 : DeserializeAxisParameters(Values(Count), ScatterPlot.AxisRight)
        Count += 1 : LoadBorderBoxPlot(Values(Count), ScatterPlot.BorderBoxHort)
        Count += 1 : LoadBorderBoxPlot(Values(Count), ScatterPlot.BorderBoxVert)
        Count += 1 : LoadBorderDotPlot(Values(Count), ScatterPlot.BorderDotHort)
        Count += 1 : LoadBorderDotPlot(Values(Count), ScatterPlot.BorderDotVert)
        Count += 1 : LoadBorderDTrace(Values(Count), ScatterPlot.BorderDTraceHort)
        Count += 1 : LoadBorderDTrace(Values(Count), ScatterPlot.BorderDTraceVert)
        Count += 1 : ReadBorderHistoSettings(Values(Count), ScatterPlot.BorderHistoHort)
        Count += 1 : ReadBorderHistoSettings(Values(Count), ScatterPlot.BorderHistoVert)

        ' Both border order lists hold exactly four entries, indices 0 to 3. Their size is fixed,
        ' so no RequireValues check precedes them.
        ReDim ScatterPlot.BorderOrderHort(3)
        For Y = 0 To 3
            Count += 1 : ScatterPlot.BorderOrderHort(Y) = CInt(RenderHelpers.ParseDoubleOrZero(Values(Count)))
        Next

        ReDim ScatterPlot.BorderOrderVert(3)
        For Y = 0 To 3
            Count += 1 : ScatterPlot.BorderOrderVert(Y) = CInt(RenderHelpers.ParseDoubleOrZero(Values(Count)))
        Next

        Count += 1 : ParseLine(Values(Count), ScatterPlot.CLInd)
        Count += 1 : ParseLine(Values(Count), ScatterPlot.CLMean)
        Count += 1 : ParseLine(Values(Count), ScatterPlot.ConnLine)
        Count += 1 : DeserializeBarStyle(Values(Count), ScatterPlot.DataBarLeft)
        Count += 1 : DeserializeBarStyle(Values(Count), ScatterPlot.DataBarRight)
        Count += 1 : DeserializeBarStyle(Values(Count), ScatterPlot.DataBarTop)
        Count += 1 : DeserializeBarStyle(Values(Count), ScatterPlot.DataBarBottom)
        Count += 1 : ParseLine(Values(Count), ScatterPlot.DataLineLeft)
        Count += 1 : ParseLine(Values(Count), ScatterPlot.DataLineRight)
        Count += 1 : ParseLine(Values(Count), ScatterPlot.DataLineTop)
        Count += 1 : ParseLine(Values(Count), ScatterPlot.DataLineBottom)
        Count += 1 : ParseTickmark(Values(Count), ScatterPlot.DataTickLeft)
        Count += 1 : ParseTickmark(Values(Count), ScatterPlot.DataTickRight)
        Count += 1 : ParseTickmark(Values(Count), ScatterPlot.DataTickTop)
        Count += 1 : ParseTickmark(Values(Count), ScatterPlot.DataTickBottom)

        ' Count is 41 here, and one value per line must remain. Example: with 45 values, NumLines
        ' 4 passes and NumLines 5 throws.
        RequireValues(CLng(ScatterPlot.NumLines), Count, CountIn)
        ' Line is 1-based: Line(0) exists but is never filled here.
        ReDim ScatterPlot.Line(ScatterPlot.NumLines)

        For Y = 1 To ScatterPlot.NumLines
            Count += 1 : DeserializeActiveLine(Values(Count), ScatterPlot.Line(Y))
        Next

        Count += 1 : ParseLineText(Values(Count), ScatterPlot.Line1Hort)
        Count += 1 : ParseLineText(Values(Count), ScatterPlot.Line1Vert)
        Count += 1 : ParseLineText(Values(Count), ScatterPlot.Line2Hort)
        Count += 1 : ParseLineText(Values(Count), ScatterPlot.Line2Vert)
        Count += 1 : ReadTitles(Values(Count), ScatterPlot.Labs)
        Count += 1 : LoadLegend(Values(Count), ScatterPlot.Legend)
        Count += 1 : ParseLine(Values(Count), ScatterPlot.Lowess)
        Count += 1 : ParseLine(Values(Count), ScatterPlot.MeanLineHort)
        Count += 1 : ParseLine(Values(Count), ScatterPlot.MeanLineVert)
        Count += 1 : ParseLine(Values(Count), ScatterPlot.MedSmooth)
        Count += 1 : ReadMetaType(Values(Count), ScatterPlot.Meta)

        ' Order is 0-based with NumOrder + 1 entries, hence the + 1 in the check; NumOrder 0 still
        ' reads one entry.
        RequireValues(CLng(ScatterPlot.NumOrder) + 1, Count, CountIn)
        ReDim ScatterPlot.Order(ScatterPlot.NumOrder)

        For Y = 0 To ScatterPlot.NumOrder
            Count += 1 : ScatterPlot.Order(Y) = CInt(RenderHelpers.ParseDoubleOrZero(Values(Count)))
        Next

        Count += 1 : ReadPlotData(Values(Count), ScatterPlot.PD)
        Count += 1 : ParseLine(Values(Count), ScatterPlot.Poly)
        Count += 1 : ParseLine(Values(Count), ScatterPlot.RegLine)
        Count += 1 : ParseLine(Values(Count), ScatterPlot.ResidLine)
        Count += 1 : ParseLine(Values(Count), ScatterPlot.Spline)
        ' Sun, Symbols and ExtraSymbols are parsed by the readers below, which substitute their
        ' own defaults when their sub-block is short.
        Count += 1 : ReadSunFlowerSettings(Values(Count), ScatterPlot.Sun)
        Count += 1 : ReadSymbolGroupsSettings(Values(Count), ScatterPlot.Symbols)
        Count += 1 : ReadSymbolGroupsSettings(Values(Count), ScatterPlot.ExtraSymbols)
        Count += 1 : ScatterPlot.Xfactor = CDbl(RenderHelpers.ParseDoubleOrZero(Values(Count)))
        Count += 1 : ScatterPlot.Yfactor = CDbl(RenderHelpers.ParseDoubleOrZero(Values(Count)))
        Count += 1 : ReadDataLimitsSettings(Values(Count), ScatterPlot.Ex)

    End Sub

    ''' <summary>
    ''' Reads sunflower bin settings. A block of seven or fewer values gets fixed defaults instead: 10
    ''' x 10 x 90 bins and at most 40 petals.
    ''' </summary>
    Public Sub ReadSunFlowerSettings(ByRef TextIn As String, ByRef Sun As Charting2.SunFlowerStructure)

        Dim Count As Integer
        Dim CountIn As Integer
        Dim Values() As String = {StringTable5.GetResourceId(2779)}

        CountIn = TextUtilities.SplitByString(TextIn, StringTable5.GetResourceId(1449052), Values)

        Select Case CountIn
            Case Is <= 7
                Sun.Version = 0
                Sun.Active = 0
                Sun.MaxPetals = 40
                Sun.NumXBins = 10
                Sun.NumYBins = 10
                Sun.NumZBins = 90
                ' The line group style comes from PlotHelpers.InitGroupsWithColor with navy. Only
                ' the Active flag of LineAddEnds is reset, so its other fields keep what the
                ' caller passed in.
                PlotHelpers.InitGroupsWithColor(1, 2, 0, 0, 1, 1, Color.Navy, Sun.Line)
                Sun.LineAddEnds.Active = 0
                Exit Sub
        End Select

        ' A block that passes the threshold has at least eight values, exactly the eight fields
        ' read here; Line and LineAddEnds are nested sub-blocks.
        Count = 0
        Count += 1 : Sun.Version = CInt(RenderHelpers.ParseDoubleOrZero(Values(Count)))
        Count += 1 : Sun.Active = CInt(RenderHelpers.ParseDoubleOrZero(Values(Count)))
        Count += 1 : ParseLineGroups(Values(Count), Sun.Line)
        Count += 1 : ParseLineAddEnds(Values(Count), Sun.LineAddEnds)
        Count += 1 : Sun.MaxPetals = CInt(RenderHelpers.ParseDoubleOrZero(Values(Count)))
        Count += 1 : Sun.NumXBins = CInt(RenderHelpers.ParseDoubleOrZero(Values(Count)))
        Count += 1 : Sun.NumYBins = CInt(RenderHelpers.ParseDoubleOrZero(Values(Count)))
        Count += 1 : Sun.NumZBins = CInt(RenderHelpers.ParseDoubleOrZero(Values(Count)))

    End Sub

    ''' <summary>
    ''' Reads one symbol. The first ten fields are read whenever there are more than nine values.
    ''' The transparencies, the shape type and the three character-set fields are read only when the
    ''' count exceeds 10, 12 and 13 respectively.
    ''' </summary>
    Public Sub ReadSymbolSettings(ByRef TextIn As String, ByRef Symbols As Charting2.SymbolStructure)

        Dim Count As Integer
        Dim CountIn As Integer
        Dim Values() As String = {StringTable5.GetResourceId(2779)}

        CountIn = TextUtilities.SplitByString(TextIn, StringTable5.GetResourceId(1449059), Values)

        Select Case CountIn
            Case Is <= 9
                ' Nine or fewer values: the whole symbol comes from
                ' PlotHelpers.InitAlternateSymbol.
                PlotHelpers.InitAlternateSymbol(Symbols)
                Exit Sub
        End Select

        Count = 0
        Count += 1 : Symbols.Version = CInt(RenderHelpers.ParseDoubleOrZero(Values(Count)))
        Count += 1 : Symbols.BorderWidth = CInt(RenderHelpers.ParseDoubleOrZero(Values(Count)))
        Count += 1 : Symbols.FontSize = CInt(RenderHelpers.ParseDoubleOrZero(Values(Count)))
        Count += 1 : Symbols.PcntSize = CInt(RenderHelpers.ParseDoubleOrZero(Values(Count)))
        Count += 1 : Symbols.Radius = CInt(RenderHelpers.ParseDoubleOrZero(Values(Count)))
        ' BorderColor is stored as a signed 32-bit ARGB integer. The parsed double goes through
        ' CInt, which rounds half to even and must fit Int32. Example: -16777216 gives opaque
        ' black, while 4278190080 overflows.
        Count += 1 : Symbols.BorderColor = System.Drawing.Color.FromArgb(CInt(RenderHelpers.ParseDoubleOrZero(Values(Count))))
        Count += 1 : Symbols.Shape.Value = CInt(RenderHelpers.ParseDoubleOrZero(Values(Count)))
        Count += 1 : Symbols.Shape.FontName = Values(Count)
        Count += 1 : Symbols.Shape.Text = Values(Count)
        ' Fill is a nested sub-block handed to ReadFillSettings.
        Count += 1 : ReadFillSettings(Values(Count), Symbols.Fill)

        ' Each Exit Sub below stops at the first absent group, so later groups are not reset. With
        ' exactly 10 values the transparencies become 0, but ShapeType and the character-set
        ' fields keep their incoming values.
        If CountIn <= 10 Then
            Symbols.BorderColorTransparency = 0
            Symbols.FillTransparency = 0
            Exit Sub
        Else
            Count += 1 : Symbols.BorderColorTransparency = CInt(RenderHelpers.ParseDoubleOrZero(Values(Count)))
            Count += 1 : Symbols.FillTransparency = CInt(RenderHelpers.ParseDoubleOrZero(Values(Count)))
        End If

        If CountIn <= 12 Then
            Symbols.Shape.ShapeType = 0
            Exit Sub
        Else
            Count += 1 : Symbols.Shape.ShapeType = CInt(RenderHelpers.ParseDoubleOrZero(Values(Count)))
        End If

        ' With 13 values ShapeType is read and these three fields are zeroed; with 14 or more, all
        ' three are read.
        If CountIn <= 13 Then
            Symbols.Shape.CharacterSet = 0
            Symbols.Shape.CodePage = 0
            Symbols.Shape.Alphabet = 0
            Exit Sub
        Else
            Count += 1 : Symbols.Shape.CharacterSet = CInt(RenderHelpers.ParseDoubleOrZero(Values(Count)))
            Count += 1 : Symbols.Shape.CodePage = CInt(RenderHelpers.ParseDoubleOrZero(Values(Count)))
            Count += 1 : Symbols.Shape.Alphabet = CInt(RenderHelpers.ParseDoubleOrZero(Values(Count)))
        End If

    End Sub

    ''' <summary>
    ''' Reads a header (Version, NumGroups, NumRefs) and NumGroups + 1 symbol sub-blocks. Next come
    ''' NumGroups + 1 group values, NumRefs triples of Active and X/Y locations, and a final
    ''' ShowSymbols flag. Example: NumGroups 2 and NumRefs 1 need 3 + 3 + 3 + 3 + 1 = 13 values.
    ''' </summary>
    Public Sub ReadSymbolGroupsSettings(ByRef TextIn As String, ByRef Symbols As Charting2.SymbolGroupsStructure)

        Dim Count As Integer
        Dim CountIn As Integer
        Dim Y As Integer
        Dim Values() As String = {StringTable5.GetResourceId(2779)}

        CountIn = TextUtilities.SplitByString(TextIn, StringTable5.GetResourceId(1449066), Values)

        Select Case CountIn
            Case Is <= 3
                Symbols.Version = 0
                Symbols.NumGroups = 1
                Symbols.NumRefs = 1
                Symbols.ShowSymbols = 1
                ' The defaults mirror the read layout: Group and Value are 0-based with NumGroups
                ' + 1 entries and Ref is 1-based, so two groups and one reference are created.
                ReDim Symbols.Group(Symbols.NumGroups)
                ReDim Symbols.Value(Symbols.NumGroups)
                ReDim Symbols.Ref(Symbols.NumRefs)
                For Y = 0 To Symbols.NumGroups
                    ' Each default group is built by running ReadSymbolSettings on a string-table
                    ' entry, so its values come from whatever that reader makes of that text.
                    ReadSymbolSettings(StringTable5.GetResourceId(80413), Symbols.Group(Y))
                Next
                For Y = 0 To Symbols.NumGroups
                    Symbols.Value(Y) = ""
                Next
                For Y = 1 To Symbols.NumRefs
                    Symbols.Ref(Y).Active = 0
                    Symbols.Ref(Y).LocationX = ""
                    Symbols.Ref(Y).LocationY = ""
                Next
                Exit Sub
        End Select

        Count = 0
        Count += 1 : Symbols.Version = CInt(RenderHelpers.ParseDoubleOrZero(Values(Count)))
        Count += 1 : Symbols.NumGroups = CInt(RenderHelpers.ParseDoubleOrZero(Values(Count)))
        Count += 1 : Symbols.NumRefs = CInt(RenderHelpers.ParseDoubleOrZero(Values(Count)))
        ' Both 0-based lists must fit: NumGroups + 1 symbol blocks plus as many values. With Count
        ' at 3, NumGroups 2 needs 6 more values.
        RequireValues((CLng(Symbols.NumGroups) + 1) * 2, Count, CountIn)
        ReDim Symbols.Group(Symbols.NumGroups)
        ReDim Symbols.Value(Symbols.NumGroups)

        For Y = 0 To Symbols.NumGroups
            Count += 1 : ReadSymbolSettings(Values(Count), Symbols.Group(Y))
        Next

        For Y = 0 To Symbols.NumGroups
            Count += 1 : Symbols.Value(Y) = Values(Count)
        Next

        ' Each reference takes three values; Ref is then filled from index 1, leaving Ref(0)
        ' unset.
        RequireValues(CLng(Symbols.NumRefs) * 3, Count, CountIn)
        ReDim Symbols.Ref(Symbols.NumRefs)

        For Y = 1 To Symbols.NumRefs
            Count += 1 : Symbols.Ref(Y).Active = CInt(RenderHelpers.ParseDoubleOrZero(Values(Count)))
            Count += 1 : Symbols.Ref(Y).LocationX = Values(Count)
            Count += 1 : Symbols.Ref(Y).LocationY = Values(Count)
        Next

        Count += 1 : Symbols.ShowSymbols = CInt(RenderHelpers.ParseDoubleOrZero(Values(Count)))

    End Sub

    ''' <summary>
    ''' Throws IndexOutOfRangeException when a list of Needed values would run past the values
    ''' counted by the split, treating CountIn - Used as the number still unread. Needed is Long so
    ''' callers can multiply counts without Integer overflow. The exception carries no message and
    ''' leaves in place whatever the caller already assigned.
    ''' </summary>
    Private Sub RequireValues(ByVal Needed As Long, ByVal Used As Integer, ByVal CountIn As Integer)
        If Needed > CLng(CountIn) - Used Then
            Throw New IndexOutOfRangeException()
        End If
    End Sub

End Module
End Namespace
