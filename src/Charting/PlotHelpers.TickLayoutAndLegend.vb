#Region "Imports"

Imports System.Drawing.Graphics
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Drawing.Imaging
Imports Microsoft.Win32
Imports System.Math
Imports VB = Microsoft.VisualBasic
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices

#End Region

Namespace Charting

Partial Module PlotHelpers
#Region "Global Code"

    ''' <summary>
    ''' Tick positions go into X starting at index 1; X(0) is never written. NumTicks is the count
    ''' of ticks and the last used index.
    ''' </summary>
    Sub ComputeTickLayout(ByRef M As Charting2.MetaRefNumbersType)
        With M
            .S = ""
            ' A zero or negative span (including InMax < InMin) gets a fixed window one unit wide
            ' centred on InMin, with three ticks, and never reaches the step logic below.
            If .InMax - .InMin <= 0 Then
                .Range = 1
                .Interval = 1
                .Decimals = 1
                .OutMin = .InMin - 0.5
                .OutMax = .InMin + 0.5
                .RangeRatio = 1
                .NumTicks = 3
                ReDim .X(0 To .NumTicks)
                .X(1) = .OutMin
                .X(2) = .InMin
                .X(3) = .OutMax
                Exit Sub
            End If
            .Range = PlotHelpers2.NiceStep(.InMax - .InMin, .Base, 1)
            .Interval = PlotHelpers2.NiceStep(.Range / (.TargetTicks - 1), .Base, 0)
            .Decimals = -Floor(PlotHelpers2.LogBase(.Interval, .Base))
            If .Decimals < 0 Then .Decimals = 0
            ' The bounds snap outward to whole multiples of Interval. For example, InMin 3.2,
            ' InMax 17.5 and Interval 5 give OutMin 0 and OutMax 20.
            .OutMin = Floor(.InMin / .Interval) * .Interval
            .OutMax = Ceiling(.InMax / .Interval) * .Interval

            ' Snapping outward can add ticks beyond Range / Interval, so the array gets generous
            ' headroom here and is trimmed after the final count is known.
            Dim TargetTicks As Integer = CInt(.Range / .Interval + 1000)
            ReDim .X(0 To TargetTicks)
            .NumTicks = 0
            ' The loop runs half a step past OutMax so that rounding drift in the Double step does
            ' not drop the last tick.
            For I As Double = .OutMin To .OutMax + 0.5 * .Interval Step .Interval
                .NumTicks = .NumTicks + 1
                .X(.NumTicks) = I
            Next 'I

            ' OutMax follows the last tick actually generated, not the snapped value.
            .OutMax = .X(.NumTicks)

            ' Too many ticks gives a wider step starting from the same OutMin. With 7, 9 or 11
            ' ticks the gap count is even, so doubling still ends on the old OutMax. For example,
            ' 9 ticks from 0 to 80 by 10 become 5 ticks by 20. With 13 ticks there are 12 gaps, so
            ' tripling also ends on it.
            Select Case .NumTicks
                Case 7, 9, 11
                    .NumTicks = 0
                    .Interval = .Interval * 2
                    For I As Double = .OutMin To .OutMax + 0.5 * .Interval Step .Interval
                        .NumTicks = .NumTicks + 1
                        .X(.NumTicks) = I
                    Next 'I
                    .OutMax = .X(.NumTicks)
                Case 13
                    .NumTicks = 0
                    .Interval = .Interval * 3
                    For I As Double = .OutMin To .OutMax + 0.5 * .Interval Step .Interval
                        .NumTicks = .NumTicks + 1
                        .X(.NumTicks) = I
                    Next 'I
                    .OutMax = .X(.NumTicks)
            End Select

            ' This drops the unused headroom so the upper bound of X equals NumTicks.
            ReDim Preserve .X(0 To .NumTicks)
            ' This is the whole percentage of the axis span covered by the data. For example, 3.2
            ' to 17.5 on a 0 to 20 axis gives Int(71.5) = 71.
            .RangeRatio = Int(100 * (.InMax - .InMin) / (.OutMax - .OutMin))
        End With
    End Sub

#End Region

    Public Sub DrawTextLine(ByVal X As Integer, ByVal Y As Integer, ByVal W As Integer, ByVal H As Integer _
                           , ByVal C As Charting2.TextLineStructure _
                           , ByRef G As Graphics)

        ' Each field (header, footer, title) has two placeholder ids, and both are replaced with
        ' the same text.
        If (Len(C.Text) > 0) And (C.Active) Then
            If InStr(C.Text, StringTable5.GetResourceId(321874)) > 0 Then C.Text = FormattingHelpers.ReplaceAll(C.Text, StringTable5.GetResourceId(321874), AppGlobals.HeaderText)
            If InStr(C.Text, StringTable5.GetResourceId(321881)) > 0 Then C.Text = FormattingHelpers.ReplaceAll(C.Text, StringTable5.GetResourceId(321881), AppGlobals.HeaderText)
            If InStr(C.Text, StringTable5.GetResourceId(321888)) > 0 Then C.Text = FormattingHelpers.ReplaceAll(C.Text, StringTable5.GetResourceId(321888), AppGlobals.FooterText)
            If InStr(C.Text, StringTable5.GetResourceId(321895)) > 0 Then C.Text = FormattingHelpers.ReplaceAll(C.Text, StringTable5.GetResourceId(321895), AppGlobals.FooterText)
            If InStr(C.Text, StringTable5.GetResourceId(321902)) > 0 Then C.Text = FormattingHelpers.ReplaceAll(C.Text, StringTable5.GetResourceId(321902), AppGlobals.TitleText)
            If InStr(C.Text, StringTable5.GetResourceId(321909)) > 0 Then C.Text = FormattingHelpers.ReplaceAll(C.Text, StringTable5.GetResourceId(321909), AppGlobals.TitleText)

            AxisTextDrawing.DrawTextLine(C, X, Y, W, H, G)
        End If 'Len(C.Text)
    End Sub

    Public Sub DrawScaledTextLine(ByVal D As Integer, ByVal S As Integer, ByVal X As Integer, ByVal Y As Integer, ByVal W As Integer, ByVal H As Integer _
                           , ByRef C As Charting2.TextLineStructure _
                           , ByRef G As Graphics)

        ' C is ByRef here, so after this call the caller's line holds the substituted text instead
        ' of the placeholders.
        If (Len(C.Text) > 0) And (C.Active) Then
            If InStr(C.Text, StringTable5.GetResourceId(321874)) > 0 Then C.Text = FormattingHelpers.ReplaceAll(C.Text, StringTable5.GetResourceId(321874), AppGlobals.HeaderText)
            If InStr(C.Text, StringTable5.GetResourceId(321881)) > 0 Then C.Text = FormattingHelpers.ReplaceAll(C.Text, StringTable5.GetResourceId(321881), AppGlobals.HeaderText)
            If InStr(C.Text, StringTable5.GetResourceId(321888)) > 0 Then C.Text = FormattingHelpers.ReplaceAll(C.Text, StringTable5.GetResourceId(321888), AppGlobals.FooterText)
            If InStr(C.Text, StringTable5.GetResourceId(321895)) > 0 Then C.Text = FormattingHelpers.ReplaceAll(C.Text, StringTable5.GetResourceId(321895), AppGlobals.FooterText)
            If InStr(C.Text, StringTable5.GetResourceId(321902)) > 0 Then C.Text = FormattingHelpers.ReplaceAll(C.Text, StringTable5.GetResourceId(321902), AppGlobals.TitleText)
            If InStr(C.Text, StringTable5.GetResourceId(321909)) > 0 Then C.Text = FormattingHelpers.ReplaceAll(C.Text, StringTable5.GetResourceId(321909), AppGlobals.TitleText)

            AxisTextDrawing.DrawClippedText(C, D, S, X, Y, W, H, G)
        End If 'Len(C.Text)
    End Sub

    Public Sub DrawScatterSymbol(ByRef G As Graphics, ByVal X As Integer,
                                 ByVal Y As Integer, ByRef ScatterPlotType As Charting2.ScatterPlotType)
        Dim P As New Point(X, Y)
        DrawSymbolAt(P, Nothing, G)
    End Sub

    ''' <summary>
    ''' M picks the legend kind, 1 to 4. Any other value leaves Legend unchanged. The label text is
    ''' a resource string followed by Numeral.
    ''' </summary>
    Public Sub ConfigureLegendGroup(ByVal M As Integer, ByVal Numeral As Integer, ByRef Legend As Charting2.LegendGroupType)

        Select Case M
            Case 1
                With Legend
                    .TxT = AppHelpers.DeepClone(CreateTextLine(1, StringTable5.GetResourceId(322417) & CStr(Numeral), 9,
                                     Color.Black, StringTable5.GetResourceId(28276), 0, 0, 0, 0, 0, 0, 0, 0, 0))
                    .Title = AppHelpers.DeepClone(CreateTextLine(1, StringTable5.GetResourceId(47733), 9, Color.Black, StringTable5.GetResourceId(28276), 0, 0, 0, 0, 0, 0, 0, 0, 0))
                    .SymbolSize = 100
                    .CustomFont = 0
                    .CustomLabel = 0
                    .CustomLayout = 0
                    .CustomTitle = 0
                    ' Only kind 1 starts with the legend shown; the other kinds set Show to 0.
                    .Show = 1
                    .NewColumn = 0
                    .ShowVertSpace = 0
                    .VerticalSpace = 10

                End With
            Case 2
                With Legend
                    .TxT = AppHelpers.DeepClone(CreateTextLine(1, StringTable5.GetResourceId(322417) & CStr(Numeral), 9, Color.Black,
                                     StringTable5.GetResourceId(28276), 0, 0, 0, 0, 0, 0, 0, 0, 0))
                    .Title = AppHelpers.DeepClone(CreateTextLine(1, StringTable5.GetResourceId(47733), 9, Color.Black, StringTable5.GetResourceId(28276), 0, 0, 0, 0, 0, 0, 0, 0, 0))
                    .CustomFont = 0
                    .CustomLabel = 0
                    .CustomLayout = 0
                    .CustomTitle = 0
                    .Length = 20
                    .Show = 0
                    .Width = 1
                    .ShowSymbols = 0
                    .ShowByGroups = 0
                    .LabelOrder = 0
                    .CombiningText = StringTable5.GetResourceId(322428)
                    .NewColumn = 0
                    .ShowVertSpace = 0
                    .VerticalSpace = 10
                End With
            Case 3
                With Legend
                    .TxT = AppHelpers.DeepClone(CreateTextLine(1, StringTable5.GetResourceId(67146) & CStr(Numeral), 9,
                                     Color.Black, StringTable5.GetResourceId(28276), 0, 0, 0, 0, 0, 0, 0, 0, 0))
                    .Title = AppHelpers.DeepClone(CreateTextLine(1, StringTable5.GetResourceId(47733), 9, Color.Black, StringTable5.GetResourceId(28276), 0, 0, 0, 0, 0, 0, 0, 0, 0))
                    ' Kind 3 does not set CustomLabel, so it keeps whatever value Legend already
                    ' had.
                    .CustomFont = 0
                    .CustomLayout = 0
                    .CustomTitle = 0
                    .Length = 20
                    .Show = 0
                    .Width = 1
                    .NewColumn = 0
                    .ShowVertSpace = 0
                    .VerticalSpace = 10
                End With
            Case 4
                With Legend
                    .TxT = AppHelpers.DeepClone(CreateTextLine(1, StringTable5.GetResourceId(281037) & CStr(Numeral), 9, Color.Black, StringTable5.GetResourceId(28276), 0, 0, 0, 0, 0, 0, 0, 0, 0))
                    .Title = AppHelpers.DeepClone(CreateTextLine(1, StringTable5.GetResourceId(47733), 9, Color.Black, StringTable5.GetResourceId(28276), 0, 0, 0, 0, 0, 0, 0, 0, 0))
                    .CustomFont = 0
                    .CustomLabel = 0
                    .CustomLayout = 0
                    .CustomTitle = 0
                    .SymbolSize = 100
                    .Show = 0
                    .NewColumn = 0
                    .ShowVertSpace = 0
                    .VerticalSpace = 10
                End With
        End Select
    End Sub

End Module

End Namespace
