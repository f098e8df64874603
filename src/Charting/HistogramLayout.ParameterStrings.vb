' Converts histogram and legend settings to and from delimited strings, sets default histogram and
' line-fill values, draws one styled line segment, and runs the tick dialog for a histogram axis.
' ParseHistoParms reads fields by position and falls back to SetHistoDefaults when the split gives
' too few parts. BuildLegendString and BuildLineFillString write their fields in a fixed order,
' which any reader must follow exactly. The histogram record holds a nested line-fill record,
' Histo, which is read through ReadLineFill and defaulted inline by SetHistoDefaults rather than
' through SetLineFillDefaults. ShowHistogramDialog works on deep clones of the caller's settings
' and writes results back only after the dialog closes.
Namespace Charting
Partial Module HistogramLayout

    ''' <summary>
    ''' Fills HS from a delimited settings string whose fields must appear in exactly the order read
    ''' below. A string that splits into 22 or fewer parts, too few to hold the 23 fields read
    ''' below, is treated as absent, and HS gets the defaults instead. sParms is only read.
    ''' </summary>
    Public Sub ParseHistoParms(ByRef sParms As String, ByRef HS As HistoParmsType)

        ' p starts with one element and is handed to SplitByString, which fills it with the split
        ' fields; nP is the count it returns and is the only check made before fields are indexed.
        Dim p(0) As String
        Dim nP As Integer
        Dim cLine As Integer

        ' Field reads below start at p(1), so whatever is left in p(0) is never assigned to HS.
        p(0) = StringTable5.GetResourceId(2779)
        nP = TextUtilities.SplitByString(sParms, StringTable5.GetResourceId(322388), p)
        If nP <= 22 Then
            Call SetHistoDefaults(HS)
            Exit Sub
        End If

        ' cLine is raised before each read, so the first value comes from p(1) and the
        ' twenty-third, VertHort, from p(23); inserting a field anywhere shifts every later one,
        ' so writer and reader must change together.
        cLine = 0

        cLine = cLine + 1
        ' Numeric fields go through RenderHelpers.ParseDoubleOrZero, while the three bin fields
        ' ending in Str are kept as raw text.
        HS.Version = RenderHelpers.ParseDoubleOrZero(p(cLine))

        cLine = cLine + 1
        HS.Active = RenderHelpers.ParseDoubleOrZero(p(cLine))

        cLine = cLine + 1
        HS.BinBndSkipCount = RenderHelpers.ParseDoubleOrZero(p(cLine))

        cLine = cLine + 1
        HS.BinBndSkipType = RenderHelpers.ParseDoubleOrZero(p(cLine))

        cLine = cLine + 1
        HS.BinCountIn = RenderHelpers.ParseDoubleOrZero(p(cLine))

        cLine = cLine + 1
        HS.BinIntMinStr = p(cLine)

        cLine = cLine + 1
        HS.BinMidSkipCount = RenderHelpers.ParseDoubleOrZero(p(cLine))

        cLine = cLine + 1
        HS.BinMidSkipType = RenderHelpers.ParseDoubleOrZero(p(cLine))

        cLine = cLine + 1
        HS.BinNumMaxStr = p(cLine)

        cLine = cLine + 1
        HS.BinNumMinStr = p(cLine)

        cLine = cLine + 1
        HS.BinType = RenderHelpers.ParseDoubleOrZero(p(cLine))

        cLine = cLine + 1
        HS.BinUnitIn = RenderHelpers.ParseDoubleOrZero(p(cLine))

        cLine = cLine + 1
        HS.BinUnitType = RenderHelpers.ParseDoubleOrZero(p(cLine))

        cLine = cLine + 1
        HS.CumulativeScale = RenderHelpers.ParseDoubleOrZero(p(cLine))

        cLine = cLine + 1
        HS.Faces = RenderHelpers.ParseDoubleOrZero(p(cLine))

        cLine = cLine + 1
        HS.FillColorSource = RenderHelpers.ParseDoubleOrZero(p(cLine))

        cLine = cLine + 1
        ' The whole nested line-fill record occupies this one position, so it is split off with
        ' the other fields first and then handed whole to ReadLineFill, which fills HS.Histo.
        ReadLineFill(p(cLine), HS.Histo)

        cLine = cLine + 1
        HS.LineColorSource = RenderHelpers.ParseDoubleOrZero(p(cLine))

        cLine = cLine + 1
        HS.HistoScale = RenderHelpers.ParseDoubleOrZero(p(cLine))

        cLine = cLine + 1
        HS.HistoType = RenderHelpers.ParseDoubleOrZero(p(cLine))

        cLine = cLine + 1
        HS.InteriorLines = RenderHelpers.ParseDoubleOrZero(p(cLine))

        cLine = cLine + 1
        HS.MaxUniques = RenderHelpers.ParseDoubleOrZero(p(cLine))

        cLine = cLine + 1
        ' VertHort is the last field read, and any parts after p(23) are not read.
        HS.VertHort = RenderHelpers.ParseDoubleOrZero(p(cLine))

    End Sub

    ''' <summary>
    ''' Packs a legend record into one delimited string. It writes 47 fixed values, then NumGLab+1
    ''' group-label blocks of 13 values. Next come a count, two sources and NumTLab+1 blocks of 17,
    ''' then a count, two sources and NumVLab+1 blocks of 14, and last a count, three settings and
    ''' NumSLab+1 blocks of 11. Each count is written before the blocks it sizes. Nested fills,
    ''' frames and text lines are turned into text by PlotParameterReader helpers and appended as
    ''' single positions.
    ''' </summary>
    Function BuildLegendString(ByRef pLegend As Charting2.LegendType) As String

        Dim sDelimiter As String
        Dim cPacked As String
        Dim i As Integer

        sDelimiter = StringTable5.GetResourceId(322399)

        ' Version leads the string with no delimiter in front of it, so it sits at the first
        ' position.
        cPacked = pLegend.Version.ToString()
        cPacked = cPacked & sDelimiter & pLegend.Active.ToString()
        cPacked = cPacked & sDelimiter & pLegend.ActiveOnlyIfMultiGroups.ToString()
        cPacked = cPacked & sDelimiter & pLegend.EntryDirection.ToString()
        cPacked = cPacked & sDelimiter & pLegend.EntryOrder(0).ToString()
        cPacked = cPacked & sDelimiter & pLegend.EntryOrder(1).ToString()
        cPacked = cPacked & sDelimiter & pLegend.EntryOrder(2).ToString()
        cPacked = cPacked & sDelimiter & pLegend.EntryOrder(3).ToString()
        cPacked = cPacked & sDelimiter & pLegend.EntryOrder(4).ToString()
        cPacked = cPacked & sDelimiter & pLegend.EntryOrder(5).ToString()
        cPacked = cPacked & sDelimiter & PlotParameterReader.SerializeFill(pLegend.Fill)
        cPacked = cPacked & sDelimiter & PlotParameterReader.DescribeLineGroups(pLegend.Frame)
        cPacked = cPacked & sDelimiter & PlotParameterReader.DescribeLineAddEnds(pLegend.FrameAddEnds)
        cPacked = cPacked & sDelimiter & pLegend.Height.ToString()
        cPacked = cPacked & sDelimiter & pLegend.Inside.ToString()
        cPacked = cPacked & sDelimiter & PlotParameterReader.SerializeTextLine(pLegend.Label)
        cPacked = cPacked & sDelimiter & PlotParameterReader.SerializeTextLine(pLegend.Label2)
        cPacked = cPacked & sDelimiter & pLegend.MarginInsideBetweenColumns.ToString
        cPacked = cPacked & sDelimiter & pLegend.MarginInsideBetweenSymText.ToString()
        cPacked = cPacked & sDelimiter & pLegend.MarginInsideBottom.ToString()
        cPacked = cPacked & sDelimiter & pLegend.MarginInsideLeft.ToString()
        cPacked = cPacked & sDelimiter & pLegend.MarginInsideRight.ToString()
        cPacked = cPacked & sDelimiter & pLegend.MarginInsideTop.ToString()
        cPacked = cPacked & sDelimiter & pLegend.MarginBottom.ToString()
        cPacked = cPacked & sDelimiter & pLegend.MarginLeft.ToString()
        cPacked = cPacked & sDelimiter & pLegend.MarginRight.ToString()
        cPacked = cPacked & sDelimiter & pLegend.MarginTop.ToString()
        cPacked = cPacked & sDelimiter & pLegend.MarginBetweenRowSections.ToString()
        cPacked = cPacked & sDelimiter & pLegend.NumGroups.ToString()
        cPacked = cPacked & sDelimiter & pLegend.NumColumns.ToString()
        cPacked = cPacked & sDelimiter & pLegend.Order.ToString()
        cPacked = cPacked & sDelimiter & pLegend.Position.ToString()
        cPacked = cPacked & sDelimiter & pLegend.ShiftH.ToString()
        cPacked = cPacked & sDelimiter & pLegend.ShiftV.ToString()
        cPacked = cPacked & sDelimiter & pLegend.ShowFrame.ToString()
        cPacked = cPacked & sDelimiter & pLegend.ShowFill.ToString()
        cPacked = cPacked & sDelimiter & pLegend.ShowGroups.ToString()
        cPacked = cPacked & sDelimiter & pLegend.SpacingAfter.ToString()
        cPacked = cPacked & sDelimiter & pLegend.SpacingBefore.ToString()
        cPacked = cPacked & sDelimiter & pLegend.Transparency.ToString()
        cPacked = cPacked & sDelimiter & pLegend.Width.ToString()
        cPacked = cPacked & sDelimiter & pLegend.GLabColorSource.ToString()
        cPacked = cPacked & sDelimiter & pLegend.NumGLab.ToString()
        cPacked = cPacked & sDelimiter & pLegend.GLabTextSource.ToString()
        cPacked = cPacked & sDelimiter & pLegend.GLabDisplayAsSquares.ToString()
        cPacked = cPacked & sDelimiter & pLegend.GLabUseActualSymSize.ToString()
        cPacked = cPacked & sDelimiter & pLegend.VertSpacingType.ToString()

        ' The upper bound is inclusive, so NumGLab = 2 writes blocks for GLab(0) through GLab(2),
        ' 39 values in all; GLab and GroupOrder must each hold at least NumGLab+1 entries or the
        ' indexing throws.
        For i = 0 To pLegend.NumGLab
            cPacked = cPacked & sDelimiter & PlotParameterReader.SerializeTextLine(pLegend.GLab(i).TxT)
            cPacked = cPacked & sDelimiter & PlotParameterReader.SerializeTextLine(pLegend.GLab(i).Title)
            cPacked = cPacked & sDelimiter & pLegend.GLab(i).CustomFont.ToString()
            cPacked = cPacked & sDelimiter & pLegend.GLab(i).CustomLabel.ToString()
            cPacked = cPacked & sDelimiter & pLegend.GLab(i).CustomLayout.ToString()
            cPacked = cPacked & sDelimiter & pLegend.GLab(i).CustomTitle.ToString()
            cPacked = cPacked & sDelimiter & pLegend.GLab(i).CustomSize.ToString()
            cPacked = cPacked & sDelimiter & pLegend.GLab(i).Show.ToString()
            cPacked = cPacked & sDelimiter & pLegend.GLab(i).SymbolSize.ToString()
            cPacked = cPacked & sDelimiter & pLegend.GLab(i).NewColumn.ToString()
            cPacked = cPacked & sDelimiter & pLegend.GLab(i).ShowVertSpace.ToString()
            cPacked = cPacked & sDelimiter & pLegend.GLab(i).VerticalSpace.ToString()
            ' GroupOrder shares the GLab index, so each group label's order value ends its own
            ' block instead of forming a separate list.
            cPacked = cPacked & sDelimiter & pLegend.GroupOrder(i).ToString()
        Next i

        ' NumTLab is written just ahead of its blocks, unlike NumGLab, which sits among the fixed
        ' values.
        cPacked = cPacked & sDelimiter & pLegend.NumTLab.ToString()
        cPacked = cPacked & sDelimiter & pLegend.TLabColorSource.ToString()
        cPacked = cPacked & sDelimiter & pLegend.TLabWidthSource.ToString()
        ' Same inclusive bound: NumTLab = 0 still writes one block of 17 values for TLab(0).
        For i = 0 To pLegend.NumTLab
            cPacked = cPacked & sDelimiter & PlotParameterReader.SerializeTextLine(pLegend.TLab(i).TxT)
            cPacked = cPacked & sDelimiter & PlotParameterReader.SerializeTextLine(pLegend.TLab(i).Title)
            cPacked = cPacked & sDelimiter & pLegend.TLab(i).CustomFont.ToString()
            cPacked = cPacked & sDelimiter & pLegend.TLab(i).CustomLayout.ToString()
            cPacked = cPacked & sDelimiter & pLegend.TLab(i).CustomTitle.ToString()
            cPacked = cPacked & sDelimiter & pLegend.TLab(i).CustomLength.ToString()
            cPacked = cPacked & sDelimiter & pLegend.TLab(i).CustomWidth.ToString()
            cPacked = cPacked & sDelimiter & pLegend.TLab(i).Length.ToString()
            cPacked = cPacked & sDelimiter & pLegend.TLab(i).Show.ToString()
            cPacked = cPacked & sDelimiter & pLegend.TLab(i).ShowByGroups.ToString()
            cPacked = cPacked & sDelimiter & pLegend.TLab(i).LabelOrder.ToString()
            cPacked = cPacked & sDelimiter & pLegend.TLab(i).CombiningText
            cPacked = cPacked & sDelimiter & pLegend.TLab(i).ShowSymbols.ToString()
            cPacked = cPacked & sDelimiter & pLegend.TLab(i).Width.ToString()
            cPacked = cPacked & sDelimiter & pLegend.TLab(i).NewColumn.ToString()
            cPacked = cPacked & sDelimiter & pLegend.TLab(i).ShowVertSpace.ToString()
            cPacked = cPacked & sDelimiter & pLegend.TLab(i).VerticalSpace.ToString()
        Next i

        cPacked = cPacked & sDelimiter & pLegend.NumVLab.ToString()
        cPacked = cPacked & sDelimiter & pLegend.VLabColorSource.ToString()
        cPacked = cPacked & sDelimiter & pLegend.VLabWidthSource.ToString()

        ' VLab blocks carry RefLineLabel where TLab blocks carry ShowByGroups, LabelOrder,
        ' CombiningText and ShowSymbols, so the block size drops from 17 to 14.
        For i = 0 To pLegend.NumVLab
            cPacked = cPacked & sDelimiter & PlotParameterReader.SerializeTextLine(pLegend.VLab(i).TxT)
            cPacked = cPacked & sDelimiter & PlotParameterReader.SerializeTextLine(pLegend.VLab(i).Title)
            cPacked = cPacked & sDelimiter & pLegend.VLab(i).CustomFont.ToString()
            cPacked = cPacked & sDelimiter & pLegend.VLab(i).CustomLayout.ToString()
            cPacked = cPacked & sDelimiter & pLegend.VLab(i).CustomTitle.ToString()
            cPacked = cPacked & sDelimiter & pLegend.VLab(i).CustomLength.ToString()
            cPacked = cPacked & sDelimiter & pLegend.VLab(i).CustomWidth.ToString()
            cPacked = cPacked & sDelimiter & pLegend.VLab(i).Length.ToString()
            cPacked = cPacked & sDelimiter & pLegend.VLab(i).Show.ToString()
            cPacked = cPacked & sDelimiter & pLegend.VLab(i).Width.ToString()
            cPacked = cPacked & sDelimiter & pLegend.VLab(i).RefLineLabel
            cPacked = cPacked & sDelimiter & pLegend.VLab(i).NewColumn.ToString()
            cPacked = cPacked & sDelimiter & pLegend.VLab(i).ShowVertSpace.ToString()
            cPacked = cPacked & sDelimiter & pLegend.VLab(i).VerticalSpace.ToString()
        Next i

        ' The SLab section has three settings after its count, one more than the TLab and VLab
        ' sections.
        cPacked = cPacked & sDelimiter & pLegend.NumSLab.ToString()
        cPacked = cPacked & sDelimiter & pLegend.SLabColorSource.ToString()
        cPacked = cPacked & sDelimiter & pLegend.SLabDisplayAsSquares.ToString()
        cPacked = cPacked & sDelimiter & pLegend.SLabUseActualSymSize.ToString()

        ' Each block has 11 values, so NumSLab = 1 writes two blocks, 22 values.
        For i = 0 To pLegend.NumSLab
            cPacked = cPacked & sDelimiter & PlotParameterReader.SerializeTextLine(pLegend.SLab(i).TxT)
            cPacked = cPacked & sDelimiter & PlotParameterReader.SerializeTextLine(pLegend.SLab(i).Title)
            cPacked = cPacked & sDelimiter & pLegend.SLab(i).CustomFont.ToString()
            cPacked = cPacked & sDelimiter & pLegend.SLab(i).CustomLayout.ToString()
            cPacked = cPacked & sDelimiter & pLegend.SLab(i).CustomTitle.ToString()
            cPacked = cPacked & sDelimiter & pLegend.SLab(i).CustomSize.ToString()
            cPacked = cPacked & sDelimiter & pLegend.SLab(i).Show.ToString()
            cPacked = cPacked & sDelimiter & pLegend.SLab(i).SymbolSize.ToString()
            cPacked = cPacked & sDelimiter & pLegend.SLab(i).NewColumn.ToString()
            cPacked = cPacked & sDelimiter & pLegend.SLab(i).ShowVertSpace.ToString()
            cPacked = cPacked & sDelimiter & pLegend.SLab(i).VerticalSpace.ToString()
        Next i

        BuildLegendString = cPacked

    End Function

    ''' <summary>
    ''' Packs a line-fill record into 14 delimited positions in a fixed order; the nested fill, line
    ''' groups and line ends each take one position through PlotParameterReader.
    ''' </summary>
    Function BuildLineFillString(ByRef pLineFill As LineFillType) As String

        Dim sDelimiter As String
        Dim cPacked As String

        ' The delimiter comes from its own string-table entry, separate from the one
        ' BuildLegendString uses.
        sDelimiter = StringTable5.GetResourceId(322408)

        cPacked = pLineFill.Version.ToString()
        cPacked = cPacked & sDelimiter & pLineFill.ActiveFill.ToString()
        cPacked = cPacked & sDelimiter & pLineFill.ActiveLine.ToString()
        cPacked = cPacked & sDelimiter & PlotParameterReader.SerializeFill(pLineFill.Fill)
        cPacked = cPacked & sDelimiter & pLineFill.FillTransparency.ToString()
        cPacked = cPacked & sDelimiter & PlotParameterReader.DescribeLineGroups(pLineFill.Line)
        cPacked = cPacked & sDelimiter & PlotParameterReader.DescribeLineAddEnds(pLineFill.LineAddEnds)
        cPacked = cPacked & sDelimiter & pLineFill.NumCalcs.ToString()
        cPacked = cPacked & sDelimiter & pLineFill.iOption1.ToString()
        cPacked = cPacked & sDelimiter & pLineFill.iOption2.ToString()
        cPacked = cPacked & sDelimiter & pLineFill.iOption3.ToString()
        cPacked = cPacked & sDelimiter & pLineFill.xOption1.ToString()
        cPacked = cPacked & sDelimiter & pLineFill.xOption2.ToString()
        cPacked = cPacked & sDelimiter & pLineFill.xOption3.ToString()

        BuildLineFillString = cPacked

    End Function

    ''' <summary>
    ''' Resets a histogram record, writing the nested Histo values inline. The result differs from
    ''' SetLineFillDefaults: here Histo's line and fill are both active with transparency 70, while
    ''' SetLineFillDefaults leaves both inactive at transparency 0. CumulativeScale and Histo's
    ''' NumCalcs and option values are not assigned, so they keep whatever the record held before.
    ''' </summary>
    Public Sub SetHistoDefaults(ByRef ppHistoParms As HistoParmsType)

        ppHistoParms.Version = 0

        ppHistoParms.Active = 0

        ppHistoParms.BinCountIn = 7
        ppHistoParms.BinNumMaxStr = ""
        ppHistoParms.BinNumMinStr = ""
        ppHistoParms.BinIntMinStr = ""
        ppHistoParms.BinBndSkipType = 0
        ppHistoParms.BinBndSkipCount = 1
        ppHistoParms.BinMidSkipType = 0
        ppHistoParms.BinMidSkipCount = 1
        ppHistoParms.BinType = 0
        ppHistoParms.BinUnitIn = 10.0#
        ppHistoParms.BinUnitType = 1
        ppHistoParms.VertHort = 1
        ppHistoParms.Faces = 1
        ppHistoParms.FillColorSource = 1
        ppHistoParms.LineColorSource = 1

        ' Histo's line uses black and the same numeric arguments as SetLineFillDefaults except the
        ' second, which is 0 here and 2 there.
        PlotHelpers.InitGroupsWithColor(1, 0, 0, 0, 1, 2, Color.Black, ppHistoParms.Histo.Line)

        PlotHelpers.InitAddEnds(0, 0, 0, ppHistoParms.Histo.LineAddEnds)
        PlotHelpers.SetColorToWhiteGradient(ppHistoParms.Histo.Fill, Color.LightSalmon)

        ppHistoParms.Histo.FillTransparency = 70
        ppHistoParms.HistoScale = 2
        ppHistoParms.HistoType = 0
        ppHistoParms.InteriorLines = 1
        ppHistoParms.MaxUniques = 10
        ppHistoParms.Histo.ActiveLine = 1
        ppHistoParms.Histo.ActiveFill = 1

    End Sub

    ''' <summary>
    ''' Resets a standalone line-fill record: line and fill both off, a dark red line, a fill built
    ''' from LightSalmon, 50 calculations and all six option values at zero.
    ''' </summary>
    Public Sub SetLineFillDefaults(ByRef ppLineFill As LineFillType)

        ppLineFill.Version = 0
        ppLineFill.ActiveFill = 0
        ppLineFill.ActiveLine = 0

        PlotHelpers.InitGroupsWithColor(1, 2, 0, 0, 1, 2, Color.DarkRed, ppLineFill.Line)

        PlotHelpers.InitAddEnds(0, 0, 0, ppLineFill.LineAddEnds)
        PlotHelpers.SetColorToWhiteGradient(ppLineFill.Fill, Color.LightSalmon)

        ppLineFill.FillTransparency = 0
        ppLineFill.NumCalcs = 50
        ppLineFill.iOption1 = 0
        ppLineFill.iOption2 = 0
        ppLineFill.iOption3 = 0
        ppLineFill.xOption1 = 0.0#
        ppLineFill.xOption2 = 0.0#
        ppLineFill.xOption3 = 0.0#

    End Sub

    ''' <summary>
    ''' Draws one straight segment between integer pixel points on gg in the style of pLineGroups.
    ''' The pen starts black at width 1 and is passed with the endpoints to
    ''' GraphicsHelpers.CreateSymbolArrowPen, so whatever that call sets on the pen is what DrawLine
    ''' uses.
    ''' </summary>
    Sub DrawLineSegment(ByVal nX1 As Integer, ByVal nY1 As Integer, ByVal nX2 As Integer, ByVal nY2 As Integer, ByRef pLineGroups As Charting2.LineGroupsStructure, ByRef gg As System.Drawing.Graphics)

        Dim pnPen As New Drawing.Pen(Color.Black, 1.0#)  ' Pen, initial color black, width 1. 

        Dim symbolGroups As Charting2.SymbolGroupsStructure

        Dim p As Charting2.LinePointsStructure

        Dim nPts As Integer
        Dim x1 As Single
        Dim y1 As Single

        Dim X2 As Single
        Dim y2 As Single
        Dim XD As Single
        Dim YD As Single

        XD = Math.Abs(nX1 - nX2)
        YD = Math.Abs(nY1 - nY2)

        x1 = nX1
        X2 = nX2
        y1 = nY1
        y2 = nY2

        ' The Select below turns 16 into 2, so CreateSymbolArrowPen receives a point count of 2.
        nPts = 16

        Select Case nPts

            Case 16

                nPts = 2

            Case Else

                Select Case True
                    Case nX1 = nX2

                        If nY1 <= nY2 Then

                            y1 = nY2
                            y2 = nY1

                        Else 'i1 > i2

                            y1 = nY1
                            y2 = nY2

                        End If

                        Exit Select

                    Case nY1 = nY2

                        If nX1 >= nX2 Then

                            x1 = nX2
                            X2 = nX1

                        Else

                            x1 = nX1
                            X2 = nX2

                        End If

                        Exit Select

                End Select

        End Select

        ' Draws only when all four coordinates are non-negative, so a segment from (-3,5) to
        ' (10,5) draws nothing and only the pen is disposed.
        If x1 >= 0.0# And X2 >= 0.0# And y1 >= 0.0# And y2 >= 0.0# Then

            ' The B pair and the plain pair get the same endpoints before the pen is built.
            p.BX1 = x1  ' Point.
            p.BY1 = y1

            p.BX2 = X2  ' Point.
            p.BY2 = y2

            p.X1 = x1  ' Point.
            p.X2 = X2

            p.Y1 = y1  ' Point.
            p.Y2 = y2

            GraphicsHelpers.CreateSymbolArrowPen(nPts, pLineGroups, p, pnPen, symbolGroups)

            ' Set on the caller's Graphics and not restored, so later drawing on gg stays
            ' anti-aliased.
            gg.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

            gg.DrawLine(pnPen, x1, y1, X2, y2)

        End If

        ' Sits outside the If, so the pen is disposed whether or not a line was drawn.
        pnPen.Dispose()

    End Sub

    ''' <summary>
    ''' Opens the tick dialog for a histogram axis. The form gets its own clones of the axis
    ''' records, and accepted results come back as fresh clones, so the caller never shares an
    ''' object with the form that is disposed at the end. Of the histogram record, only the four bin
    ''' skip fields are written back on accept. The group modes, the tick mode and the title are
    ''' passed in only.
    ''' </summary>
    Public Sub ShowHistogramDialog(ByRef caAxisParms As Charting2.AxisParmsType, ByRef cccAxisParms As Charting2.AxisParmsType, ByRef cHS As HistoParmsType, ByVal cMajorGroupMode As Integer, ByVal cMinorGroupMode As Integer, ByRef cAxisTitle As String, ByVal cTicksMode As Integer)

        Dim caAX As Charting2.AxisParmsType
        Dim cccAX As Charting2.AxisParmsType

        ' Snapshots held for the cancel path, taken before the form sees any of the values.
        caAX = CType(AppHelpers.DeepClone(caAxisParms), Charting2.AxisParmsType)
        cccAX = CType(AppHelpers.DeepClone(cccAxisParms), Charting2.AxisParmsType)
        Dim cHSSaved As HistoParmsType = CType(AppHelpers.DeepClone(cHS), HistoParmsType)

        ' My.Forms creates a new default instance when the previous one has been disposed, so each
        ' call starts with a fresh form.
        Dim frmTicks As PASS_2010.TicksHistoFrm = My.Forms.TicksHistoFrm

        With frmTicks

            .Title = cAxisTitle
            .CurrentAxisParms = CType(AppHelpers.DeepClone(caAxisParms), Charting2.AxisParmsType)
            .EditAxisParms = CType(AppHelpers.DeepClone(cccAxisParms), Charting2.AxisParmsType)
            .MajorGroupMode = cMajorGroupMode
            .MinorGroupMode = cMinorGroupMode
            .BndSkipMode = cHS.BinBndSkipType
            .BndSkipValue = cHS.BinBndSkipCount
            .MidSkipMode = cHS.BinMidSkipType
            .MidSkipValue = cHS.BinMidSkipCount
            .TicksMode = cTicksMode

            ' ShowDialog blocks until the form closes, so every read after it sees the form's
            ' final values.
            .ShowDialog()

            ' Edited values are copied back only when Cancelled is False. When it is True the
            ' snapshots are restored instead, cHS's too, which the dialog's preview writes into.
            If Not .Cancelled Then

                ' Cloned again rather than assigned, so the caller's records stay separate from
                ' the form's after it is disposed.
                caAxisParms = CType(AppHelpers.DeepClone(.CurrentAxisParms), Charting2.AxisParmsType)
                cccAxisParms = CType(AppHelpers.DeepClone(.EditAxisParms), Charting2.AxisParmsType)

                cHS.BinBndSkipCount = .BndSkipValue
                cHS.BinBndSkipType = .BndSkipMode
                cHS.BinMidSkipCount = .MidSkipValue
                cHS.BinMidSkipType = .MidSkipMode

            Else

                caAxisParms = CType(AppHelpers.DeepClone(caAX), Charting2.AxisParmsType)
                cccAxisParms = CType(AppHelpers.DeepClone(cccAX), Charting2.AxisParmsType)
                cHS = CType(AppHelpers.DeepClone(cHSSaved), HistoParmsType)

            End If

        End With

        ' Setting frmTicks to Nothing clears only the local variable.
        frmTicks.Dispose()
        frmTicks = Nothing

    End Sub


End Module
End Namespace
