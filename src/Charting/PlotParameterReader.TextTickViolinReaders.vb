' Turns separator-delimited strings into chart style records for symbols, text lines, tick marks,
' tick parameters and violin plots, and fills the grid's default colour palette. Each parser seeds
' a one-element buffer with EOR, splits the input on SEP, and compares the returned count with the
' highest index it reads. If the count is too low, every field takes a fixed default. Otherwise,
' fields are read by position from index 1 upward. Each nested record comes from a single split
' piece and is handed to its own reader. ApplyDefaultStyles writes AppGlobals.GridSettings and
' then asks RenderHelpers to build its colour tables.
Namespace Charting
Partial Module PlotParameterReader
    ''' <summary>
    ''' Reads eight pieces by position, indices 1 through 8, so index 0 is never read as a field.
    ''' </summary>
    Public Sub ParseSymbolType(ByRef s As String, ByRef sym As Charting2.SymType)
        'convert a string to a symbol record

        Dim i As Integer
        Dim number As Integer
        Dim temp As String
        Dim symlist(0) As String

        symlist(0) = EOR

        ' The count decides the path: the reads below reach index 8, so a count of 7 or less
        ' resets the whole record rather than reading part of it.
        i = TextUtilities.SplitByString(s, SEP, symlist)

        If (i <= 7) Then
            sym.Version = 0
            ' temp is cleared before each nested call because the readers may take their string
            ' ByRef, as the parsers here do, and could leave it changed.
            temp = ""
            ReadBrushSettings(temp, sym.Brsh)
            temp = ""
            ParsePen(temp, sym.PN)
            sym.Fontnum = 0
            sym.Radius = 0
            sym.Text = False
            sym.Type = 0
            temp = ""
            ReadFillSettings(temp, sym.Fill)
            Exit Sub
        End If

        number = 0 ' first index into the return list

        number = number + 1
        ' Version, Fontnum, Radius and Type are numeric pieces; brush, pen and fill are each a
        ' whole piece passed to their own reader.
        sym.Version = RenderHelpers.ParseDoubleOrZero(symlist(number))
        number = number + 1
        ReadBrushSettings(symlist(number), sym.Brsh)
        number = number + 1
        ParsePen(symlist(number), sym.PN)
        number = number + 1
        sym.Fontnum = RenderHelpers.ParseDoubleOrZero(symlist(number))
        number = number + 1
        sym.Radius = RenderHelpers.ParseDoubleOrZero(symlist(number))
        number = number + 1
        ' Text takes the raw piece rather than a parsed number, relying on Visual Basic's implicit
        ' conversion to the field's type.
        sym.Text = symlist(number)
        number = number + 1
        sym.Type = RenderHelpers.ParseDoubleOrZero(symlist(number))
        number = number + 1
        ReadFillSettings(symlist(number), sym.Fill)


    End Sub

    ''' <summary>
    ''' Reads fifteen pieces, indices 1 to 15. LocationH, LocationV and Text keep the raw strings,
    ''' while the font is parsed from its single piece.
    ''' </summary>
    Public Sub ParseTextLine(ByRef s As String, ByRef v As Charting2.TextLineStructure)
        'convert a string to a TextLineType struct

        Dim i As Integer
        Dim number As Integer
        Dim temp As String
        Dim symlist(0) As String

        symlist(0) = EOR

        i = TextUtilities.SplitByString(s, SEP, symlist)

        ' A count of 14 or less resets the whole record to defaults.
        If (i <= 14) Then
            v.Version = 0
            v.Active = 0
            v.Color = 0
            ' On short input only the font is reset through a nested reader; every other field
            ' gets a literal default, and the two locations and the text become empty strings.
            temp = ""
            ReadFontSettings(temp, v.Font)
            v.HortAlign = 0
            v.LocationH = ""
            v.LocationV = ""
            v.MarginAbove = 0
            v.MarginBelow = 0
            v.Rotation = 0
            v.ShiftH = 0
            v.ShiftV = 0
            v.Text = ""
            v.Transparency = 0
            v.VertAlign = 0
            Exit Sub
        End If

        number = 0 ' first index into the return list

        number = number + 1
        v.Version = RenderHelpers.ParseDoubleOrZero(symlist(number))
        number = number + 1
        v.Active = RenderHelpers.ParseDoubleOrZero(symlist(number))
        number = number + 1
        v.Color = RenderHelpers.ParseDoubleOrZero(symlist(number))
        number = number + 1
        ReadFontSettings(symlist(number), v.Font)
        number = number + 1
        v.HortAlign = RenderHelpers.ParseDoubleOrZero(symlist(number))
        number = number + 1
        v.LocationH = symlist(number)
        number = number + 1
        v.LocationV = symlist(number)
        number = number + 1
        v.MarginAbove = RenderHelpers.ParseDoubleOrZero(symlist(number))
        number = number + 1
        v.MarginBelow = RenderHelpers.ParseDoubleOrZero(symlist(number))
        number = number + 1
        v.Rotation = RenderHelpers.ParseDoubleOrZero(symlist(number))
        number = number + 1
        v.ShiftH = RenderHelpers.ParseDoubleOrZero(symlist(number))
        number = number + 1
        v.ShiftV = RenderHelpers.ParseDoubleOrZero(symlist(number))
        number = number + 1
        v.Text = symlist(number)
        number = number + 1
        v.Transparency = RenderHelpers.ParseDoubleOrZero(symlist(number))
        number = number + 1
        v.VertAlign = RenderHelpers.ParseDoubleOrZero(symlist(number))


    End Sub

    ''' <summary>
    ''' Needs at least 8 pieces, because the reads below reach index 8.
    ''' </summary>
    Public Sub ParseTickmark(ByRef s As String, ByRef etmp As Charting2.TickmarkStructure)
        'convert a string to a TickMarks struct
        'the values returned are defaults if the struct stored in the 
        'file is shorter than TickmarkType.  

        Dim i As Integer
        Dim j As Integer
        Dim temp As String
        Dim symlist(0) As String

        symlist(0) = EOR

        i = TextUtilities.SplitByString(s, SEP, symlist)

        If (i <= 7) Then
            etmp.Version = 0
            etmp.Active = 0
            etmp.AxisFill = 0
            temp = ""
            ReadFillSettings(temp, etmp.TickFill)
            ' Unlike the other fields, width and length default to nonzero values, 1 and 2.
            etmp.Width = 1
            etmp.Length = 2
            etmp.Position = 0
            etmp.Transparency = 0
            Exit Sub
        End If

        j = 0  'array index into symlist
        j = j + 1
        ' CInt rounds to the nearest whole number, with halves going to the even neighbour. For
        ' example, a stored 2.5 gives 2 and 3.5 gives 4. Length, Position and Transparency are
        ' assigned without CInt.
        etmp.Version = CInt(RenderHelpers.ParseDoubleOrZero(symlist(j)))
        j = j + 1
        etmp.Active = CInt(RenderHelpers.ParseDoubleOrZero(symlist(j)))
        j = j + 1
        etmp.AxisFill = CInt(RenderHelpers.ParseDoubleOrZero(symlist(j)))
        j = j + 1
        ReadFillSettings(symlist(j), etmp.TickFill)
        j = j + 1
        etmp.Width = CInt(RenderHelpers.ParseDoubleOrZero(symlist(j)))
        j = j + 1
        etmp.Length = RenderHelpers.ParseDoubleOrZero(symlist(j))
        j = j + 1
        etmp.Position = RenderHelpers.ParseDoubleOrZero(symlist(j))
        j = j + 1
        etmp.Transparency = RenderHelpers.ParseDoubleOrZero(symlist(j))

    End Sub

    ''' <summary>
    ''' Reads six pieces, indices 1 to 6. Every field except Unit passes through CInt, so a
    ''' fractional length, number or width is rounded.
    ''' </summary>
    Public Sub ParseTickParameters(ByRef s As String, ByRef T As Charting2.TickParmsType)
        'convert a string to a TickParmsType struct
        'the values returned are defaults if the struct stored in the 
        'file is shorter than TickParmsType.

        Dim i As Integer
        Dim j As Integer
        Dim symlist(0) As String

        symlist(0) = EOR

        i = TextUtilities.SplitByString(s, SEP, symlist)

        If (i <= 5) Then
            T.Version = 0
            T.Type = 0
            ' Defaults differ from the tick mark record: length 3, width 1 and unit 1.0, with the
            ' rest 0.
            T.Length = 3
            T.Number = 0
            T.Width = 1
            T.Unit = 1.0#
            Exit Sub
        End If

        j = 0  'array index into symlist
        j = j + 1
        T.Version = CInt(RenderHelpers.ParseDoubleOrZero(symlist(j)))
        j = j + 1
        T.Type = CInt(RenderHelpers.ParseDoubleOrZero(symlist(j)))
        j = j + 1
        T.Length = CInt(RenderHelpers.ParseDoubleOrZero(symlist(j)))
        j = j + 1
        T.Number = CInt(RenderHelpers.ParseDoubleOrZero(symlist(j)))
        j = j + 1
        T.Width = CInt(RenderHelpers.ParseDoubleOrZero(symlist(j)))
        j = j + 1
        T.Unit = CDbl(RenderHelpers.ParseDoubleOrZero(symlist(j)))

    End Sub

    ''' <summary>
    ''' A version followed by five nested records, one piece each, at indices 1 to 6, so at least 6
    ''' pieces are needed.
    ''' </summary>
    Public Sub ParseViolinSettings(ByRef s As String, ByRef v As Charting2.ViolinType)
        'on entry S has values for the violin plot
        'on exit the fields in V have been filled in from
        '    the data in S.  If there are not enough values
        '    in S, then all fields get default values

        Dim i As Integer
        Dim j As Integer
        Dim temp As String
        Dim symlist(0) As String

        symlist(0) = EOR

        i = TextUtilities.SplitByString(s, SEP, symlist)

        If (i <= 5) Then
            v.Version = 0
            temp = ""
            ' On short input each nested reader gets an empty string, so each nested record is
            ' reset by its own reader rather than field by field here.
            ReadDensityTraceSettings(temp, v.Dtrace)
            temp = ""
            ReadSymbolSettings(temp, v.MedianSym)
            temp = ""
            ReadFiveNumberSummarySettings(temp, v.Fns)
            temp = ""
            ParseLine(temp, v.IQRLine)
            temp = ""
            ParseLine(temp, v.AdjValueLine)
            Exit Sub
        End If

        j = 0  'array index into symlist
        j = j + 1
        v.Version = CInt(RenderHelpers.ParseDoubleOrZero(symlist(j)))
        j = j + 1
        ReadDensityTraceSettings(symlist(j), v.Dtrace)
        j = j + 1
        ReadSymbolSettings(symlist(j), v.MedianSym)
        j = j + 1
        ReadFiveNumberSummarySettings(symlist(j), v.Fns)
        j = j + 1
        ParseLine(symlist(j), v.IQRLine)
        j = j + 1
        ParseLine(symlist(j), v.AdjValueLine)

    End Sub

    ''' <summary>
    ''' Builds a palette of ten columns and three rows. For hue columns 1 to 9, slot k holds the
    ''' light shade, k+10 the middle shade and k+20 the dark shade. Column 10 holds white, a gray
    ''' and black.
    ''' </summary>
    Public Sub ApplyDefaultStyles()
        With AppGlobals.GridSettings
            .BackgroundColor = Color.WhiteSmoke
            .PlotAreaColor = Color.White
            .ColorCount = 30
            ' The recent and shade colours take the palette buttons after the thirty: 30 + 20 + 20 = 70.
            .SecondaryCount = 20
            .TertiaryCount = 20
            .SwatchWidth = 20
            .SwatchHeight = 20
            ' Visual Basic array bounds are inclusive, so New Integer(30) has 31 slots, 0 to 30.
            ' The palette fills 1 to 30, and slot 0 keeps its zero value.
            .ArgbColors = New Integer(.ColorCount) {}

            ' For example, hue 22 fills slots 2, 12 and 22 with third arguments 216, 127 and 70.
            .ArgbColors(1) = ColorConversion.HslToColor(0, 255, 216).ToArgb
            .ArgbColors(11) = ColorConversion.HslToColor(0, 255, 127).ToArgb
            .ArgbColors(21) = ColorConversion.HslToColor(0, 255, 70).ToArgb

            .ArgbColors(2) = ColorConversion.HslToColor(22, 255, 216).ToArgb
            .ArgbColors(12) = ColorConversion.HslToColor(22, 255, 127).ToArgb
            .ArgbColors(22) = ColorConversion.HslToColor(22, 255, 70).ToArgb

            .ArgbColors(3) = ColorConversion.HslToColor(42, 255, 216).ToArgb
            .ArgbColors(13) = ColorConversion.HslToColor(42, 255, 127).ToArgb
            ' The dark entry for this hue uses 90 instead of the 70 used by the other hue columns.
            .ArgbColors(23) = ColorConversion.HslToColor(42, 255, 90).ToArgb

            .ArgbColors(4) = ColorConversion.HslToColor(80, 255, 216).ToArgb
            .ArgbColors(14) = ColorConversion.HslToColor(80, 255, 127).ToArgb
            .ArgbColors(24) = ColorConversion.HslToColor(80, 255, 70).ToArgb

            .ArgbColors(5) = ColorConversion.HslToColor(130, 255, 216).ToArgb
            .ArgbColors(15) = ColorConversion.HslToColor(130, 255, 127).ToArgb
            .ArgbColors(25) = ColorConversion.HslToColor(130, 255, 70).ToArgb

            .ArgbColors(6) = ColorConversion.HslToColor(174, 255, 216).ToArgb
            .ArgbColors(16) = ColorConversion.HslToColor(174, 255, 127).ToArgb
            .ArgbColors(26) = ColorConversion.HslToColor(174, 255, 70).ToArgb

            .ArgbColors(7) = ColorConversion.HslToColor(196, 255, 216).ToArgb
            .ArgbColors(17) = ColorConversion.HslToColor(196, 255, 127).ToArgb
            .ArgbColors(27) = ColorConversion.HslToColor(196, 255, 70).ToArgb

            .ArgbColors(8) = ColorConversion.HslToColor(219, 255, 216).ToArgb
            .ArgbColors(18) = ColorConversion.HslToColor(219, 255, 127).ToArgb
            .ArgbColors(28) = ColorConversion.HslToColor(219, 255, 70).ToArgb

            .ArgbColors(9) = ColorConversion.HslToColor(235, 255, 216).ToArgb
            .ArgbColors(19) = ColorConversion.HslToColor(235, 255, 127).ToArgb
            .ArgbColors(29) = ColorConversion.HslToColor(235, 255, 70).ToArgb

            ' A second argument of 0 gives the gray column, stepping the third argument through
            ' 255, 180 and 0.
            .ArgbColors(10) = ColorConversion.HslToColor(0, 0, 255).ToArgb
            .ArgbColors(20) = ColorConversion.HslToColor(0, 0, 180).ToArgb
            .ArgbColors(30) = ColorConversion.HslToColor(0, 0, 0).ToArgb
        End With
        ' Called only after the palette and counts are set, so anything it builds from
        ' GridSettings sees the finished values.
        RenderHelpers.InitColorTables()

    End Sub

End Module
End Namespace
