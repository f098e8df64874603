' Rebuilds grid-line and histogram settings from delimited text. Each parser splits its input on a
' delimiter taken from StringTable5, then either writes fixed defaults when too few tokens come
' back or copies the tokens into the target structure strictly by position. Nested parts are
' handed whole tokens and parsed by their own readers: line groups, line end additions, symbol
' types and density-trace settings. The default branches call those same readers on one fixed
' resource string, so nested defaults come from them. Both routines return nothing, and callers
' see results only in the ByRef structure.
Namespace Charting
Partial Module PlotParameterReader

    ''' <summary>
    ''' Fills gp from one saved grid-line setting. A string with fewer than the seven tokens read
    ''' gets fixed defaults; otherwise fields are read by position.
    ''' </summary>
    Public Sub ParseGridParms(ByRef TokenIn As String, ByRef gp As Charting2.GridParmsType)

        Dim NTokens As Integer
        Dim i As Integer
        Dim token(0) As String

        ' token(0) is filled before the split, yet no field below is read from index 0, because i
        ' is incremented before each use and the first field comes from token(1).
        token(0) = StringTable5.GetResourceId(2779)
        ' The returned count alone picks the branch below, and the fields are read from the token
        ' array that was passed into the split.
        NTokens = TextUtilities.SplitByString(TokenIn, StringTable5.GetResourceId(1448943), token)

        Select Case NTokens
            ' Six tokens or fewer cannot hold the seven stored fields, so defaults are written
            ' instead of reading token(1) onward.
            Case Is <= 6
                ' Every field is set directly here except Line, which gets its defaults from
                ' ParseLineGroups reading a fixed resource string, so those values follow that
                ' parser.
                gp.Version = 0

                'Line 
                ParseLineGroups(StringTable5.GetResourceId(80413), gp.Line)
                gp.LineAddEnds.Active = 1
                gp.LineAddEnds.AddToStart = 0
                gp.LineAddEnds.AddToEnd = 0

                gp.Color = 0
                gp.Pattern = 0
                gp.Active = 1
                gp.Width = 1
            Case Else
                ' Fields are read in a fixed order from token(1) through token(7), so inserting or
                ' reordering a field shifts every later position, and any text built for this
                ' reader must use the same order.
                i = 0

                i += 1  'Version
                gp.Version = RenderHelpers.ParseDoubleOrZero(token(i))

                i += 1  'Line
                ' Line and LineAddEnds are each one token handed to their own reader, so their
                ' inner text must not contain the delimiter used here, or the split would move
                ' every later field.
                ParseLineGroups(token(i), gp.Line)

                i += 1  'Line end adds
                ParseLineAddEnds(token(i), gp.LineAddEnds)

                i += 1  'Color
                gp.Color = RenderHelpers.ParseDoubleOrZero(token(i))

                i += 1  'pattern
                gp.Pattern = RenderHelpers.ParseDoubleOrZero(token(i))

                i += 1  'Active
                gp.Active = RenderHelpers.ParseDoubleOrZero(token(i))

                i += 1  'Width
                gp.Width = RenderHelpers.ParseDoubleOrZero(token(i))

        End Select

    End Sub

    ''' <summary>
    ''' Reads histogram settings the same way ParseGridParms reads grid settings, but with 27
    ''' positional fields, token(1) to token(27), and its own delimiter resource.
    ''' </summary>
    Public Sub ParseHistoType(ByRef TokenIn As String, ByRef hto As Charting2.HistoType)

        Dim NTokens As Integer
        Dim i As Integer
        Dim token(0) As String

        token(0) = StringTable5.GetResourceId(2779)
        NTokens = TextUtilities.SplitByString(TokenIn, StringTable5.GetResourceId(1448950), token)

        Select Case NTokens
            ' Every field is reset, the two string columns included, and Bars, DTLine, Freq,
            ' Normal and DTrace take their defaults from their readers run on one fixed resource
            ' string.
            Case Is <= 26
                i = 0
                hto.Version = 0
                ParseSymbolType(StringTable5.GetResourceId(80413), hto.Bars)
                hto.BinWidth = 0
                hto.BinWidthHold = 0
                hto.Count = 0
                hto.Cumulative = 0
                ParseSymbolType(StringTable5.GetResourceId(80413), hto.DTLine)
                Call ReadDensityTraceSettings(StringTable5.GetResourceId(80413), hto.DTrace)

                ParseSymbolType(StringTable5.GetResourceId(80413), hto.Freq)
                hto.HistoMax = 0
                hto.HistoMin = 0
                hto.MaxBinCount = 0
                hto.MaxHold = ""   'a string goes with this column...
                hto.Mean = 0
                hto.MinHold = "" '... as does this one
                ParseSymbolType(StringTable5.GetResourceId(80413), hto.Normal)
                hto.NumBins = 0
                hto.NumBinsHold = 0
                hto.NumericReport = 0
                hto.NumNormals = 0
                hto.RefNumPlacement = 0
                hto.Sigma = 0
                hto.SumWeights = 0
                hto.ShowBarLines = 0
                hto.VertScaleType = 0
                hto.Wide = 0
                hto.ZMin = 0
                Exit Sub
            Case Else
                ' Position decides each field, for example token(13) is MaxHold, token(14) is Mean
                ' and token(15) is MinHold, so adding a field anywhere but the end shifts all
                ' later ones.
                i = 0
                i += 1  'Version
                hto.Version = RenderHelpers.ParseDoubleOrZero(token(i))
                i += 1  ' Bars 
                ParseSymbolType(token(i), hto.Bars)
                i += 1  ' binwidth
                hto.BinWidth = RenderHelpers.ParseDoubleOrZero(token(i))
                i += 1  ' BinWidthHold
                hto.BinWidthHold = RenderHelpers.ParseDoubleOrZero(token(i))
                i += 1  ' count
                hto.Count = RenderHelpers.ParseDoubleOrZero(token(i))
                i += 1  ' cumulative
                hto.Cumulative = RenderHelpers.ParseDoubleOrZero(token(i))
                i += 1  ' DTLine
                ParseSymbolType(token(i), hto.DTLine)
                i += 1  ' DTrace
                ' DTrace gets one whole token and ReadDensityTraceSettings parses it, the same
                ' reader the default branch calls.
                ReadDensityTraceSettings(token(i), hto.DTrace)
                i += 1  ' freq
                ParseSymbolType(token(i), hto.Freq)
                i += 1  ' HistoMax
                hto.HistoMax = RenderHelpers.ParseDoubleOrZero(token(i))
                i += 1  ' HistoMin
                hto.HistoMin = RenderHelpers.ParseDoubleOrZero(token(i))
                i += 1  ' MaxBinCount
                hto.MaxBinCount = RenderHelpers.ParseDoubleOrZero(token(i))
                i += 1  ' MaxHold
                ' MaxHold and MinHold keep the raw token text without numeric parsing, matching
                ' the string defaults set in the short-text branch.
                hto.MaxHold = token(i)
                i += 1  ' Mean
                hto.Mean = RenderHelpers.ParseDoubleOrZero(token(i))
                i += 1  ' MinHold
                hto.MinHold = token(i)
                i += 1  ' Normal
                ParseSymbolType(token(i), hto.Normal)
                i += 1  ' numBins
                hto.NumBins = RenderHelpers.ParseDoubleOrZero(token(i))
                i += 1  ' NumBinsHold
                hto.NumBinsHold = RenderHelpers.ParseDoubleOrZero(token(i))
                i += 1  ' NumericReport
                hto.NumericReport = RenderHelpers.ParseDoubleOrZero(token(i))
                i += 1  ' NumNormals
                hto.NumNormals = RenderHelpers.ParseDoubleOrZero(token(i))
                i += 1  ' RefNumPlacement
                hto.RefNumPlacement = RenderHelpers.ParseDoubleOrZero(token(i))
                i += 1  ' Sigma
                hto.Sigma = RenderHelpers.ParseDoubleOrZero(token(i))
                i += 1  ' SumWeights
                hto.SumWeights = RenderHelpers.ParseDoubleOrZero(token(i))
                i += 1  ' ShowBarLines
                hto.ShowBarLines = RenderHelpers.ParseDoubleOrZero(token(i))
                i += 1  ' VertScaleType
                hto.VertScaleType = RenderHelpers.ParseDoubleOrZero(token(i))
                i += 1  ' Wide
                hto.Wide = RenderHelpers.ParseDoubleOrZero(token(i))
                i += 1  ' ZMin
                ' ZMin is the 27th field, which is why 26 tokens or fewer go to the default
                ' branch.
                hto.ZMin = RenderHelpers.ParseDoubleOrZero(token(i))

        End Select

    End Sub

End Module
End Namespace
