' Parses delimited text records into PlotDataType, TitlesStructure and MetaType values: each
' reader splits its source on a separator looked up in StringTable5, then fills the record field
' by field. A record with too few fields (10 or fewer for plot data and titles, 31 or fewer for
' meta settings) is not parsed at all; every field the reader handles is reset to a fixed default
' instead. Otherwise, fields are taken strictly by position from fields(1), nested records are
' handed whole to ParseLineGroups, ReadFillSettings and ParseTextLine, and a stored count decides
' how many array entries follow it.
Option Strict Off
Option Explicit On

Imports RENLEVO1
Imports System.Drawing.Imaging

Namespace Charting
Partial Module PlotParameterReader

    ''' <summary>
    ''' Updates plotData in place through ByRef and returns nothing. Both branches re-dimension
    ''' GroupVars, so the array plotData held before is replaced; any copy that shared it keeps the
    ''' old one.
    ''' </summary>
    Public Sub ReadPlotData(ByRef source As String, ByRef plotData As Charting2.PlotDataType)

        Dim loopIndex As Integer
        Dim fields() As String
        Dim fieldCount As Integer
        Dim position As Integer


        ' fields gets one element before the split. The readers never read fields(0); they start
        ' at fields(1).
        ReDim fields(0)
        fields(0) = ","
        ' fieldCount only chooses the branch below. The parse branch does not compare it with the
        ' positions it reads.
        fieldCount = TextUtilities.SplitByString(source, StringTable5.GetResourceId(1449015), fields)

        Select Case fieldCount
            ' A source with 10 or fewer fields gets these defaults and none of its values are
            ' used, so a 10-field record is ignored as fully as a 1-field one.
            Case Is <= 10
                position = 0
                plotData.Version = 0
                plotData.BorderTop = 12
                plotData.BorderBottom = 12
                plotData.BorderLeft = 12
                plotData.BorderRight = 12
                plotData.DataWidth = 500
                plotData.DataHeight = 500
                plotData.GraphSizeHeight = 1000
                plotData.GraphSizeWidth = 1200
                plotData.PlotType = 0
                plotData.Overlay = 0
                plotData.Alpha = 0.05#
                plotData.N = 100
                ' Nested structures are reset by parsing an empty string, so their defaults come
                ' from ReadFillSettings and ParseLineGroups rather than from this method.
                ReadFillSettings("", plotData.BackgroundFill)
                plotData.BackgroundTransparency = 0
                plotData.InteriorTransparency = 0
                plotData.ShowBackgroundFill = 1
                plotData.ShowBackgroundFrame = 0
                plotData.ShowInteriorFill = 1
                ParseLineGroups("", plotData.BackgroundFrame)
                ReadFillSettings("", plotData.InteriorFill)
                plotData.NumPolys = 2
                plotData.NumConfLimits = 100
                plotData.NumSplines = 100
                plotData.SmoothSize = 1
                plotData.Xlogscale = 0
                plotData.Ylogscale = 0
                plotData.XMin = 0.0#
                plotData.XMax = 0.0#
                plotData.YMin = 0.0#
                plotData.YMax = 0.0#
                plotData.ZMin = 0.0#
                plotData.XMin = 0.0#
                plotData.ZMax = 0.0#
                plotData.ZMax = 0.0#
                plotData.XAxisSet = 0
                plotData.YAxisSet = 0
                plotData.ZAxisSet = 0
                plotData.Line1Vert = 0.0#
                plotData.Line2Vert = 0.0#
                plotData.Line1Hort = 0.0#
                plotData.Line2Hort = 0.0#
                plotData.NumGroups = 0
                plotData.NumGroupVars = 0
                plotData.MaxGroupVars = 0

                ' With NumGroupVars at 0, this gives GroupVars a single element, index 0, which
                ' the loop then zeroes; the parse branch never writes that index.
                ReDim plotData.GroupVars(plotData.NumGroupVars)

                For loopIndex = 0 To plotData.NumGroupVars
                    plotData.GroupVars(loopIndex) = 0
                Next loopIndex

                plotData.DataLabelVar = 0
                plotData.RadiusVar = 0
                plotData.RadiusPctMin = 0
                plotData.RadiusPctMax = 0
                plotData.Xadd = 0.0#
                plotData.Yadd = 0.0#
                plotData.Xpower = 0
                plotData.Ypower = 0
                plotData.Xprobscale = 0
                plotData.Yprobscale = 0
                plotData.YProbshape = 0.0#
                plotData.XProbShape = 0.0#

            Case Else
                ' position is advanced before each read, so the first value comes from fields(1).
                ' A field inserted or removed anywhere in the record shifts every field after it.
                position = 0
                position += 1
                ' Integer fields pass through CInt, which rounds halves to even (2.5 becomes 2,
                ' 3.5 becomes 4) and throws OverflowException outside the Integer range. CDbl on
                ' the Double fields keeps the parsed value.
                plotData.Version = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                plotData.BorderTop = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                plotData.BorderBottom = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                plotData.BorderLeft = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                plotData.BorderRight = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                plotData.DataHeight = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                plotData.DataWidth = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                plotData.GraphSizeHeight = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                plotData.GraphSizeWidth = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                plotData.PlotType = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                plotData.Overlay = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                plotData.Alpha = CDbl(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                plotData.N = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                plotData.ShowBackgroundFill = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                plotData.ShowBackgroundFrame = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                plotData.ShowInteriorFill = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                ' The line-groups and fill records each occupy one field here and are parsed by
                ' their own readers. Their inner text therefore cannot contain this record's
                ' separator without shifting every later position.
                ParseLineGroups(fields(position), plotData.BackgroundFrame)
                position += 1
                ReadFillSettings(fields(position), plotData.BackgroundFill)
                position += 1
                plotData.BackgroundTransparency = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                plotData.InteriorTransparency = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                ReadFillSettings(fields(position), plotData.InteriorFill)
                position += 1
                plotData.NumPolys = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                plotData.NumConfLimits = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                plotData.NumSplines = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                plotData.SmoothSize = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                plotData.Xlogscale = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                plotData.Ylogscale = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                plotData.XMin = CDbl(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                plotData.XMax = CDbl(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                plotData.YMin = CDbl(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                plotData.YMax = CDbl(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                plotData.ZMin = CDbl(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                plotData.ZMax = CDbl(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                plotData.XAxisSet = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                plotData.YAxisSet = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                plotData.ZAxisSet = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                plotData.Line1Vert = CDbl(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                plotData.Line2Vert = CDbl(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                plotData.Line1Hort = CDbl(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                plotData.Line2Hort = CDbl(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                plotData.NumGroups = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                ' NumGroupVars, taken from fields(42), sets how many GroupVars values follow
                ' MaxGroupVars; MaxGroupVars plays no part in sizing the array.
                plotData.NumGroupVars = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                plotData.MaxGroupVars = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))

                ' The array is sized to NumGroupVars, so the values fill indexes 1 to
                ' NumGroupVars, GroupVars(0) stays 0, and a count of 0 skips the loop.
                ReDim plotData.GroupVars(plotData.NumGroupVars)

                ' With NumGroupVars = 2, GroupVars(1) and GroupVars(2) come from fields(44) and
                ' fields(45), DataLabelVar from fields(46), and XProbShape from fields(57). The
                ' last index this branch reads is 55 + NumGroupVars.
                For loopIndex = 1 To plotData.NumGroupVars
                    position += 1
                    plotData.GroupVars(loopIndex) = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                Next loopIndex

                position += 1
                plotData.DataLabelVar = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                plotData.RadiusVar = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                plotData.RadiusPctMin = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                plotData.RadiusPctMax = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                plotData.Xadd = CDbl(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                plotData.Yadd = CDbl(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                plotData.Xpower = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                plotData.Ypower = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                plotData.Xprobscale = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                plotData.Yprobscale = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                plotData.YProbshape = CDbl(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                plotData.XProbShape = CDbl(RenderHelpers.ParseDoubleOrZero(fields(position)))

        End Select

    End Sub

    ''' <summary>
    ''' Updates titles in place and returns nothing. Both branches re-dimension Comments, replacing
    ''' the array titles held before, and each text line is one field passed whole to ParseTextLine.
    ''' </summary>
    Public Sub ReadTitles(ByRef source As String, ByRef titles As Charting2.TitlesStructure)

        Dim loopIndex As Integer
        Dim fields() As String
        Dim fieldCount As Integer
        Dim position As Integer

        ReDim fields(0)
        fields(0) = ","
        fieldCount = TextUtilities.SplitByString(source, StringTable5.GetResourceId(1449022), fields)

        Select Case fieldCount
            ' With ten or fewer fields, every title line is parsed from an empty string and there
            ' is a single comment slot, Comments(1); Comments(0) is allocated but left untouched.
            Case Is <= 10
                position = 0
                titles.Version = 0
                ParseTextLine("", titles.DataPoint)
                ParseTextLine("", titles.TitleLeft1)
                ParseTextLine("", titles.TitleLeft2)
                ParseTextLine("", titles.TitleRight1)
                ParseTextLine("", titles.TitleRight2)
                ParseTextLine("", titles.TitleBottom1)
                ParseTextLine("", titles.TitleBottom2)
                ParseTextLine("", titles.TitleTop1)
                ParseTextLine("", titles.TitleTop2)
                titles.NumComments = 1

                ReDim titles.Comments(1)

                ParseTextLine("", titles.Comments(1))

            Case Else
                position = 0
                ' Field 1 holds the version, fields 2 to 10 the nine title lines in declaration
                ' order, and field 11 NumComments.
                position += 1
                titles.Version = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                ParseTextLine(fields(position), titles.DataPoint)
                position += 1
                ParseTextLine(fields(position), titles.TitleLeft1)
                position += 1
                ParseTextLine(fields(position), titles.TitleLeft2)
                position += 1
                ParseTextLine(fields(position), titles.TitleRight1)
                position += 1
                ParseTextLine(fields(position), titles.TitleRight2)
                position += 1
                ParseTextLine(fields(position), titles.TitleBottom1)
                position += 1
                ParseTextLine(fields(position), titles.TitleBottom2)
                position += 1
                ParseTextLine(fields(position), titles.TitleTop1)
                position += 1
                ParseTextLine(fields(position), titles.TitleTop2)
                position += 1
                titles.NumComments = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))

                ' The loop fills only Comments(1) to Comments(NumComments). For NumComments = 2,
                ' fields(12) and fields(13) become Comments(1) and Comments(2), and a count of 0
                ' skips the loop.
                ReDim titles.Comments(titles.NumComments)

                For loopIndex = 1 To titles.NumComments
                    position += 1
                    ParseTextLine(fields(position), titles.Comments(loopIndex))
                Next loopIndex

        End Select

    End Sub
    ''' <summary>
    ''' Updates meta in place, Version through TitleRight2, from fields(1) to fields(32). The
    ''' remaining MetaType fields, InterceptX onward, are neither read nor reset and keep their
    ''' earlier values.
    ''' </summary>
    Public Sub ReadMetaType(ByRef source As String, ByRef meta As Charting2.MetaType)

        Dim fields() As String
        Dim fieldCount As Integer
        Dim position As Integer

        ReDim fields(0)
        fields(0) = ","
        fieldCount = TextUtilities.SplitByString(source, StringTable5.GetResourceId(1449029), fields)

        Select Case fieldCount
            ' This type uses a higher cutoff than the other readers. Records with 31 fields or
            ' fewer are reset to defaults.
            Case Is <= 31
                position = 0
                ' In the defaults, the four Extend...Active fields are 1 and every other field
                ' listed is 0.
                meta.Version = 0
                meta.AxisTop = 0
                meta.AxisBottom = 0
                meta.AxisLeft = 0
                meta.AxisRight = 0
                meta.ExtendXLeft = 0
                meta.ExtendXRight = 0
                meta.ExtendXLeftActive = 1
                meta.ExtendXRightActive = 1
                meta.ExtendYTop = 0
                meta.ExtendYBottom = 0
                meta.ExtendYBottom = 0
                meta.ExtendYTopActive = 1
                meta.ExtendYBottomActive = 1
                meta.Bottom = 0
                meta.LegendTop = 0
                meta.LegendLeft = 0
                meta.LegendLength = 0
                meta.Placement = 0
                meta.RightEdge = 0
                meta.ShowAxisLeft = 0
                meta.ShowAxisRight = 0
                meta.ShowAxisTop = 0
                meta.ShowAxisBottom = 0
                meta.ShowLegend = 0
                meta.TitleTop1 = 0
                meta.TitleTop2 = 0
                meta.TitleBottom1 = 0
                meta.TitleBottom2 = 0
                meta.TitleLeft1 = 0
                meta.TitleLeft2 = 0
                meta.TitleRight1 = 0
                meta.TitleRight2 = 0

            Case Else
                position = 0
                ' Every field here is an Integer parsed as a double and then passed through CInt,
                ' so a stored 1.5 becomes 2 and 2.5 also becomes 2.
                position += 1
                meta.Version = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                meta.AxisTop = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                meta.AxisBottom = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                meta.AxisLeft = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                meta.AxisRight = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                meta.ExtendXLeft = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                meta.ExtendXRight = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                meta.ExtendXLeftActive = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                meta.ExtendXRightActive = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                meta.ExtendYTop = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                meta.ExtendYBottom = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                meta.ExtendYTopActive = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                meta.ExtendYBottomActive = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                meta.Bottom = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                meta.LegendTop = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                meta.LegendLeft = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                meta.LegendLength = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                meta.Placement = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                meta.RightEdge = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                meta.ShowAxisLeft = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                meta.ShowAxisRight = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                meta.ShowAxisTop = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                meta.ShowAxisBottom = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                meta.ShowLegend = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                meta.TitleTop1 = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                meta.TitleTop2 = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                meta.TitleBottom1 = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                meta.TitleBottom2 = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                meta.TitleLeft1 = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                meta.TitleLeft2 = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                meta.TitleRight1 = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))
                position += 1
                ' TitleRight2 comes from fields(32), the last index read; any later values in the
                ' source are ignored.
                meta.TitleRight2 = CInt(RenderHelpers.ParseDoubleOrZero(fields(position)))

        End Select

    End Sub

End Module
End Namespace
