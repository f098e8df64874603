' Holds plotting routines for scatter and heat-map charts; ReadPlotData and the legend routines
' carry working code. ReadPlotData turns a typed list of numbers into a series of unique values.
' DrawLegendPlot works in a fixed order. It sizes the groups and axes, sets up the page and a
' color palette, and scales each point from data units to plot units. It then draws a colored cell
' for each point, stacks color swatches and tick labels for the legend, and files the output under
' a generated name. ScatterPlot and HeatMap are passed by reference, so the scale factors, group
' counts and legend font it sets stay visible to the caller.
Namespace Charting
Module ScatterPlotPainter
  Public Sub PreparePlotState(ByRef Hdc As Integer, ByRef PlotForm As Charting2.MDPlotFtype, ByRef DataIndex As Integer, ByRef ScatterPlot As Charting2.ScatterPlotType, ByRef Syms() As Charting2.SymType, ByRef NumVars As Integer, ByRef DataArray As Object(), ByRef NonMissCnt As Integer, ByRef ParArray() As Object, ByRef PanelDlg As PASS_2010.PanelFrm)
  End Sub

  Public Sub DrawScatterPlot(ByRef Graph As System.Drawing.Graphics, ByRef PlotForm As Charting2.MDPlotFtype, ByRef DataIndex As Integer, ByRef ScatterPlot As Charting2.ScatterPlotType, ByRef Syms() As Charting2.SymType, ByRef NumVars As Integer, ByRef DataArray As Object(), ByRef NonMissCnt As Integer, ByRef ParArray() As Object, ByRef PanelDlg As PASS_2010.PanelFrm)
    Dim TruePos As Integer
    TruePos = ScatterPlot.PD.NumGroups
  End Sub

End Module

Module PlotDataReader
  '''<summary>Parses input string.</summary>
  Sub ReadPlotData(ByVal InputText As String, ByRef Pos As Integer, ByRef Value() As Double)
    Dim ErrMsg As String
    Dim NumReal As Integer
    Dim xStr() As Double
    ErrMsg = ""
    NumReal = 0
    ' Accepted values lie between AppGlobals.MinDoubleLimit and 1.7E+308; the parse reports how
    ' many it found in NumReal and the numbers themselves in xStr.
    TextUtilities.ProcessRangeRequest(InputText, StringTable5.GetResourceId(317740), AppGlobals.MinDoubleLimit, 1.7E+308, NumReal, xStr, ErrMsg)
    ' When no numbers are parsed, Pos and Value are left as the caller passed them.
    If (NumReal > 0) Then
      AppHelpers.ExtractUniqueSeries(NumReal, xStr, Pos, Value)
    End If
  End Sub

  Public Sub InitializePlotArrays(ByRef NumArrays As Integer, ByRef PlotArrays() As Charting2.PlotArrayType, ByRef ScatterPlot As Charting2.ScatterPlotType, ByRef Syms() As Charting2.SymType, ByRef NumVars As Integer, ByRef DataArray() As Object, ByRef NonMissCnt As Integer, ByRef ParArray() As Object)
  End Sub

  Sub ResetPlotGroups(ByRef NumPlots As Integer, ByRef Plots() As Charting2.ScatterPlotType, ByRef Settings As PassStructures.SimulationSettings, ByRef Sheets() As PassStructures.WorksheetData, ByRef Texts As PassStructures.TextSet)
  End Sub
End Module

Module LegendPlotter
  '''<summary>Initalizes an array.</summary>
  Public Sub InitializeHeatMapCounts(ByRef Group As PassStructures.SimulationSettings)
    ' ReDim without Preserve drops any earlier counts and gives sixteen zeroed slots, indices 0
    ' through 15.
    ReDim Group.Counts(15)
  End Sub

  Sub ResetScatterPlotType(ByRef Legend As Charting2.ScatterPlotType)
  End Sub

  Sub CreateScatterPlotTypes(ByRef NumVars As Integer, ByRef Legend() As Charting2.ScatterPlotType)
    Dim i As Integer
    ' The array gets NumVars + 1 entries, and the loop resets every one of them, index 0 included.
    ReDim Legend(NumVars)
    For i = 0 To NumVars
      ResetScatterPlotType(Legend(i))
    Next i
  End Sub

  ''' <summary>
  ''' Returns the unique name under which the finished plot is registered; Points is read from index
  ''' 1 to Options.NumPoints, and each point's Group selects its symbol.
  ''' </summary>
  Public Function DrawLegendPlot(ByRef HeatMap As HeatMapPlotTypes.HeatMapPlotType, ByRef Options As PassStructures.AnalysisOptions, ByRef Settings As PassStructures.SimulationSettings, ByRef ScatterPlot As Charting2.ScatterPlotType, ByRef Points() As HeatMapPlotTypes.HeatMapPoint) As String
    Dim TruePos As Integer
    Dim BoxHeight As Integer
    Dim BoxWidth As Integer
    Dim RightEdgeA As Integer
    Dim TmpStr As String
    Dim Mesg As String
    Dim Result As String
    Dim UniqueName As String

    Dim PageFont As Charting2.FontType
    Dim Subs As Charting2.SPSubsType
    Dim PageFontSize As Integer
    Dim PageFormat As String
    Dim ReportIndex As Integer
    Dim Syms() As Charting2.SymType

    Dim Xtmp As Double
    Dim Ytmp As Double

    Dim GroupIndex As Integer
    Dim PointIndex As Integer
    Dim PointSize As Integer
    Dim Bottom As Integer
    Dim BoxLeft As Integer
    Dim BoxTop As Integer
    Dim Formt As String

    Dim IndexL As Integer
    Dim LegendGap As Integer

    Dim TickIndex As Integer
    Dim FirstGroupTop As Integer
    Dim GroupTopI As Integer
    Dim LegLen As Integer
    Dim Xstart As Integer
    Dim LegendFontSize As Integer
    Dim TickStep As Double
    Dim X0 As Double

    Result = ""

    ' All three group counts follow Options.NumGroups, so the group loop below and the Syms array
    ' agree in size.
    ScatterPlot.PD.NumGroupVars = Options.NumGroups
    ScatterPlot.PD.NumGroups = Options.NumGroups
    ScatterPlot.Legend.NumGroups = Options.NumGroups

    PlotHelpers2.SetDefaultFormat(ScatterPlot.AxisBottom.PositionLabel, ScatterPlot.AxisTop.Label.Text, ScatterPlot.AxisBottom.Label.Text)
    PlotHelpers2.SetDefaultFormat(ScatterPlot.AxisLeft.PositionLabel, ScatterPlot.AxisRight.Label.Text, ScatterPlot.AxisLeft.Label.Text)
    PlotHelpers2.SetLabelOffsets(ScatterPlot.AxisBottom.Line.Active, ScatterPlot.AxisBottom.Ref.Active, ScatterPlot.Meta.ShowAxisBottom, ScatterPlot.Meta.ShowAxisTop)
    PlotHelpers2.SetLabelOffsets(ScatterPlot.AxisLeft.Line.Active, ScatterPlot.AxisLeft.Ref.Active, ScatterPlot.Meta.ShowAxisLeft, ScatterPlot.Meta.ShowAxisRight)
    ' Syms holds NumGroups + 1 entries, but only indices 1 to NumGroups are filled below, so a
    ' point whose Group is 0 would use an unconfigured symbol.
    ReDim Syms(ScatterPlot.PD.NumGroups)

    ScatterPlot.Meta.LegendLength = Len(ScatterPlot.Legend.Label.Text)
    If (ScatterPlot.Meta.LegendLength > 6) Then
      ScatterPlot.Meta.LegendLength = 6
    End If
    ' The label counts for at most six characters. For a 10-point font and an 11-character label:
    ' min(11, 6) = 6, then (2 + 6) * 10 * 39 = 3120.
    ScatterPlot.Meta.LegendLength = (2 + ScatterPlot.Meta.LegendLength) * ScatterPlot.Legend.Label.Font.Size * 39
    ScatterPlot.AxisLeft.Ref.Type = 0

    PlotHelpers2.SetupPageSize(TruePos, ScatterPlot, Syms, PageFont, PageFontSize, PageFormat)

    'Set color palette
    RenderHelpers.CreateBrushesAndPens(HeatMap.NumSteps, HeatMap.Colors, HeatMap.Brush, HeatMap.Pen)

    ' Group colors reuse the first NumGroups palette entries, so the palette built from
    ' HeatMap.NumSteps needs an entry for each group index.
    For GroupIndex = 1 To ScatterPlot.PD.NumGroups                    'set up group colors
      Syms(GroupIndex).Type = 1
      Syms(GroupIndex).Radius = 100
      Syms(GroupIndex).Brsh = HeatMap.Brush(GroupIndex)
      Syms(GroupIndex).PN = HeatMap.Pen(GroupIndex)
    Next GroupIndex

    PlotHelpers2.SetupAxisFormats(ScatterPlot, Subs)
    PlotHelpers2.DrawPlot(TruePos, ScatterPlot)

    'Make sure the variables are at least 1 in range.
    ScatterPlot.PD.XMin = ScatterPlot.AxisBottom.Ref.Minimum
    ScatterPlot.PD.XMax = ScatterPlot.AxisBottom.Ref.Maximum
    ScatterPlot.PD.YMin = ScatterPlot.AxisLeft.Ref.Minimum
    ScatterPlot.PD.YMax = ScatterPlot.AxisLeft.Ref.Maximum
    Xtmp = ScatterPlot.PD.XMax - ScatterPlot.PD.XMin
    ' A range near zero is replaced by 1 so the scale factors below never divide by zero.
    If (Math.Abs(Xtmp) < AppGlobals.MinValue) Then
      Xtmp = 1
    End If
    Ytmp = ScatterPlot.PD.YMax - ScatterPlot.PD.YMin
    If (Math.Abs(Ytmp) < AppGlobals.MinValue) Then
      Ytmp = 1
    End If

    ' Each factor converts data units to plot units. With XMin 0, XMax 50, AxisLeft 1000 and
    ' AxisRight 6000 the factor is 100, so X = 20 lands at 20 * 100 + 1000 = 3000.
    ScatterPlot.Xfactor = (1 / Xtmp) * (ScatterPlot.Meta.AxisRight - ScatterPlot.Meta.AxisLeft)
    ScatterPlot.Yfactor = (1 / Ytmp) * (ScatterPlot.Meta.AxisTop - ScatterPlot.Meta.AxisBottom)

    AppGlobals.ColumnCount = 0
    AppHelpers.ShowErrorInReport()
    PointSize = 100

    'Draw Points
    Bottom = ScatterPlot.Meta.AxisBottom
    ' Bottom starts at the axis and drops to the lowest plot coordinate reached by any cell
    ' corner; the legend is later spaced between it and the axis.
    For PointIndex = 1 To Options.NumPoints
      BoxLeft = CInt((Points(PointIndex).X - ScatterPlot.PD.XMin) * ScatterPlot.Xfactor + ScatterPlot.Meta.AxisLeft)
      BoxTop = CInt((Points(PointIndex).Y - ScatterPlot.PD.YMin) * ScatterPlot.Yfactor + ScatterPlot.Meta.AxisBottom)
      If (BoxTop < Bottom) Then
        Bottom = BoxTop
      End If

      ' Type 0 offsets the second corner by XPop and YPop in data units before scaling; other
      ' types subtract them directly in plot units.
      If (HeatMap.Type = 0) Then
        RightEdgeA = CInt((Points(PointIndex).X - HeatMap.XPop - ScatterPlot.PD.XMin) * ScatterPlot.Xfactor + ScatterPlot.Meta.AxisLeft)
        BoxHeight = CInt((Points(PointIndex).Y - HeatMap.YPop - ScatterPlot.PD.YMin) * ScatterPlot.Yfactor + ScatterPlot.Meta.AxisBottom)
      Else
        RightEdgeA = CInt(BoxLeft - HeatMap.XPop)
        BoxHeight = CInt(BoxTop - HeatMap.YPop)
      End If
      If (BoxHeight < Bottom) Then
        Bottom = BoxHeight
      End If
      ' Only type 0 marks the point itself with its group symbol before the cell is filled.
      If (HeatMap.Type = 0) Then
        PlotLayoutHelpers.DrawSymbol(TruePos, BoxLeft, BoxTop, Syms(Points(PointIndex).Group), PointSize)
      End If
      ' Both corners and the group's pen and brush go to ResetFillValues for this point's cell.
      PlotHelpers2.ResetFillValues(TruePos, BoxLeft, BoxTop, RightEdgeA, BoxHeight, Syms(Points(PointIndex).Group).PN.Pen, Syms(Points(PointIndex).Group).Brsh.Brush)

    Next PointIndex
    PlotHelpers2.ResetPlotState(TruePos, ScatterPlot)

    'This makes a legend from the Group plot
    If (ScatterPlot.Meta.ShowLegend <> 0) Then                          'Drawing legend
      ' Every listed type uses a gap of 200; any other Type leaves LegendGap at its default of 0.
      Select Case HeatMap.Type
        Case 0
          LegendGap = 200
        Case 1
          LegendGap = 200
        Case 2
          LegendGap = 200
        Case 3
          LegendGap = 200
      End Select
      BoxWidth = 500
      BoxLeft = ScatterPlot.Meta.LegendLeft + LegendGap
      RightEdgeA = (BoxLeft + BoxWidth)
      ' Xstart lies midway between the axis and Bottom, and the swatch and label spacing is
      ' derived from the distance between Xstart and Bottom.
      Xstart = CInt((ScatterPlot.Meta.AxisBottom + Bottom) / 2)
      FirstGroupTop = Bottom
      If (HeatMap.NumSteps > 1) Then
        ' Example: AxisBottom 1000 and Bottom 200 give Xstart 600 and a distance of 400; with 5
        ' steps each swatch is 400 / 4 = 100 tall.
        LegLen = CInt(Math.Abs(FirstGroupTop - Xstart) / (HeatMap.NumSteps - 1))
      Else
        LegLen = 0
      End If
      GroupTopI = Xstart + LegLen
      ' Each pass draws one swatch from GroupTopI down by LegLen. With the numbers above, the
      ' swatches run 700 to 600, then 600 to 500, and so on down to 300 to 200, in palette order.
      For IndexL = 1 To HeatMap.NumSteps
        BoxTop = GroupTopI
        BoxHeight = GroupTopI - LegLen
        GroupTopI = BoxHeight
        PlotHelpers2.ResetFillValues(TruePos, BoxLeft, BoxTop, RightEdgeA, BoxHeight, HeatMap.Pen(IndexL).Pen, HeatMap.Brush(IndexL).Brush)
      Next IndexL


      'Labels

      If HeatMap.LegendRef.DecimalsIn = 0 Then
        ' Ten optional digit places come before the resource text; when decimals are set,
        ' DecimalsIn zeros follow it.
        Formt = New String("#"c, 10) & StringTable5.GetResourceId(1949)
      Else
        Formt = New String("#"c, 10) & StringTable5.GetResourceId(88037) & New String("0"c, HeatMap.LegendRef.DecimalsIn)
      End If
      BoxLeft = CInt((ScatterPlot.Meta.LegendLeft + LegendGap) + (BoxWidth * 1.2))
      ' Tick labels share the same distance less 150. With a distance of 400 and 6 ticks the
      ' spacing is 250 / 5 = 50, and the first label sits 150 below Xstart.
      LegLen = CInt((Math.Abs(FirstGroupTop - Xstart) - 150) / (HeatMap.NumLegendTicks - 1))
      TickStep = Math.Abs(HeatMap.LMax - HeatMap.LMin) / (HeatMap.NumLegendTicks - 1)
      BoxTop = Xstart - 150
      X0 = HeatMap.X0
      HeatMap.LegendRef.Label.Font.FontName = AppGlobals.FontSettings.FontName
      PlotHelpers2.ApplyFontSize(HeatMap.LegendRef.Label.Font, HeatMap.LegendFont)
      PlotHelpers2.ApplyFontSize(ScatterPlot.Legend.Label.Font, LegendFontSize)

      For IndexL = 1 To HeatMap.NumLegendTicks
        ' The end ticks show X0 and X100 directly; inner ticks read the X table at a step index
        ' proportional to their position.
        If IndexL = 1 Then
          TmpStr = FormattingHelpers.FormatNumeric(HeatMap.X0, Formt)
        ElseIf IndexL = HeatMap.NumLegendTicks Then
          TmpStr = FormattingHelpers.FormatNumeric(HeatMap.X100, Formt)
        Else
          ' CInt rounds halves to even, so 2.5 becomes 2. For example, tick 3 of 5 with 10 steps
          ' gives 0.5 * 10 = 5, which reads X(5).
          TickIndex = CInt(((IndexL - 1) / (HeatMap.NumLegendTicks - 1)) * HeatMap.NumSteps)
          TmpStr = FormattingHelpers.FormatNumeric(HeatMap.X(TickIndex), Formt)
        End If
        AxisTextDrawing.DrawTextLine(TruePos, TmpStr, BoxLeft, BoxTop, HeatMap.LegendRef.Label.Color, HeatMap.LegendFont, 0, 0)
        BoxTop = (BoxTop - LegLen)
        X0 = (X0 + TickStep)
      Next IndexL

      ' After the loop BoxTop sits one spacing past the last tick; adding LegLen back and
      ' subtracting 150 places the legend title 150 below the last tick label.
      BoxTop = (BoxTop + (LegLen - 150))
      AxisTextDrawing.DrawTextLine(TruePos, ScatterPlot.Legend.Label.Text, BoxLeft, BoxTop, ScatterPlot.Legend.Label.Color, LegendFontSize, 0, 2)
    End If
    'Wrap Up
    PlotHelpers2.ResetLabelText(2, TruePos, ReportIndex, ScatterPlot.Meta.RightEdge, ScatterPlot.Meta.Bottom, PageFormat)
    ' The page size, report index and output index tie the drawn plot to a report entry named from
    ' these two resource strings.
    Formt = StringTable5.GetResourceId(321998)
    Mesg = StringTable5.GetResourceId(322003)
    UniqueName = FileUtilities.GenerateUniqueName(Formt, Mesg)
    PlotHelpers2.ResetLabel(ReportIndex, UniqueName, Settings.OutputIndex)
    PlotHelpers2.ResetCounter(ReportIndex)
    Result = UniqueName
    Return Result
  End Function

End Module
End Namespace
