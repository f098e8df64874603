' Derives axis and tick ranges for charts and fills label placeholders in chart text.
' ComputeAxisLimits merges data extents, reference lines, reference points and explicit tick lists
' into an axis Minimum/Maximum, using exponents on a log scale, then pads them. ComputeTickLayout2
' turns an input span into a stepped tick array with 1-based indexes, while NormalizeInputRange
' orders and widens a span before handing tick generation to PlotHelpers2. ApplyLabelSubstitutions
' saves the caption in TextHold before rewriting it, so RestoreText can later put the unexpanded
' text back.
Namespace Charting
Partial Module PlotHelpers
    Public Sub NormalizeInputRange(ByRef Ref As Charting2.MetaRefNumbersType)
        ' A reversed span is reordered first so the equality test below only has to handle a
        ' zero-width range.
        If Ref.InMin > Ref.InMax Then Call SpecialFunctions.SwapDoubleValues(Ref.InMin, Ref.InMax)
        ' A zero-width span is widened to one unit centred on the value: 4 and 4 become InMax 4.5,
        ' then InMin 3.5.
        If Ref.InMin = Ref.InMax Then Ref.InMax = Ref.InMin + 0.5 : Ref.InMin = Ref.InMax - 1.0#
        Call PlotHelpers2.ComputeTickValues(Ref.InMin, Ref.InMax, Ref.NumTicks, Ref.X)
    End Sub

    Public Sub RestoreText(ByRef [Type] As Charting2.TextLineStructure)
        ' Text is restored only when TextHold holds at least one character, so calling this before
        ' any substitution leaves Text untouched.
        Dim i As Integer = [Type].TextHold.Length
        If i > 0 Then
            [Type].Text = [Type].TextHold
        End If
    End Sub

    Public Sub ApplyLabelSubstitutions(ByRef TextInfo As Charting2.TextLineStructure, ByVal sp As Charting2.SpInParmsType)
        ' The original is saved for every init type, even those the Select below skips, so
        ' RestoreText always has this call's input.
        TextInfo.TextHold = TextInfo.Text
        Select Case sp.GraphicsInitType
            ' Init types other than 0 and 2 leave Text unchanged.
            Case 0, 2
                ' First pass: each resource string is rewritten to its short ampersand code, so
                ' the second pass only has to expand one spelling per label.
                If InStr(TextInfo.Text, StringTable5.GetResourceId(321881)) > 0 Then _
                    TextInfo.Text = FormattingHelpers.ReplaceAll(TextInfo.Text, StringTable5.GetResourceId(321881), "&A")
                If InStr(TextInfo.Text, StringTable5.GetResourceId(321888)) > 0 Then _
                    TextInfo.Text = FormattingHelpers.ReplaceAll(TextInfo.Text, StringTable5.GetResourceId(321888), "&B")
                If InStr(TextInfo.Text, StringTable5.GetResourceId(323247)) > 0 Then _
                    TextInfo.Text = FormattingHelpers.ReplaceAll(TextInfo.Text, StringTable5.GetResourceId(323247), "&G")
                If InStr(TextInfo.Text, StringTable5.GetResourceId(323254)) > 0 Then _
                    TextInfo.Text = FormattingHelpers.ReplaceAll(TextInfo.Text, StringTable5.GetResourceId(323254), "&M")
                If InStr(TextInfo.Text, StringTable5.GetResourceId(321902)) > 0 Then _
                    TextInfo.Text = FormattingHelpers.ReplaceAll(TextInfo.Text, StringTable5.GetResourceId(321902), "&R")
                If InStr(TextInfo.Text, StringTable5.GetResourceId(323268)) > 0 Then _
                    TextInfo.Text = FormattingHelpers.ReplaceAll(TextInfo.Text, StringTable5.GetResourceId(323268), "&T")
                If InStr(TextInfo.Text, StringTable5.GetResourceId(323275)) > 0 Then _
                    TextInfo.Text = FormattingHelpers.ReplaceAll(TextInfo.Text, StringTable5.GetResourceId(323275), "&1")
                If InStr(TextInfo.Text, StringTable5.GetResourceId(323293)) > 0 Then _
                    TextInfo.Text = FormattingHelpers.ReplaceAll(TextInfo.Text, StringTable5.GetResourceId(323293), "&2")
                If InStr(TextInfo.Text, StringTable5.GetResourceId(323311)) > 0 Then _
                    TextInfo.Text = FormattingHelpers.ReplaceAll(TextInfo.Text, StringTable5.GetResourceId(323311), "&X")
                If InStr(TextInfo.Text, StringTable5.GetResourceId(323318)) > 0 Then _
                    TextInfo.Text = FormattingHelpers.ReplaceAll(TextInfo.Text, StringTable5.GetResourceId(323318), "&Y")
                If InStr(TextInfo.Text, StringTable5.GetResourceId(323325)) > 0 Then _
                    TextInfo.Text = FormattingHelpers.ReplaceAll(TextInfo.Text, StringTable5.GetResourceId(323325), "&Z")

                ' Second pass: each code is replaced by its label in the fixed order A, B, G, M,
                ' R, T, 1, 2, X, Y, Z, so a label that itself contains a later code is expanded
                ' again.
                If InStr(TextInfo.Text, "&A") > 0 Then _
                    TextInfo.Text = FormattingHelpers.ReplaceAll(TextInfo.Text, "&A", sp.Labels.A)
                If InStr(TextInfo.Text, "&B") > 0 Then _
                    TextInfo.Text = FormattingHelpers.ReplaceAll(TextInfo.Text, "&B", sp.Labels.B)
                If InStr(TextInfo.Text, "&G") > 0 Then _
                    TextInfo.Text = FormattingHelpers.ReplaceAll(TextInfo.Text, "&G", sp.Labels.G)
                If InStr(TextInfo.Text, "&M") > 0 Then _
                   TextInfo.Text = FormattingHelpers.ReplaceAll(TextInfo.Text, "&M", sp.Labels.M)
                If InStr(TextInfo.Text, "&R") > 0 Then _
                    TextInfo.Text = FormattingHelpers.ReplaceAll(TextInfo.Text, "&R", sp.Labels.R)
                If InStr(TextInfo.Text, "&T") > 0 Then _
                    TextInfo.Text = FormattingHelpers.ReplaceAll(TextInfo.Text, "&T", sp.Labels.T)
                If InStr(TextInfo.Text, "&1") > 0 Then _
                    TextInfo.Text = FormattingHelpers.ReplaceAll(TextInfo.Text, "&1", sp.Labels.T1)
                If InStr(TextInfo.Text, "&2") > 0 Then _
                    TextInfo.Text = FormattingHelpers.ReplaceAll(TextInfo.Text, "&2", sp.Labels.T2)
                If InStr(TextInfo.Text, "&X") > 0 Then _
                    TextInfo.Text = FormattingHelpers.ReplaceAll(TextInfo.Text, "&X", sp.Labels.X)
                If InStr(TextInfo.Text, "&Y") > 0 Then _
                    TextInfo.Text = FormattingHelpers.ReplaceAll(TextInfo.Text, "&Y", sp.Labels.Y)
                If InStr(TextInfo.Text, "&Z") > 0 Then _
                    TextInfo.Text = FormattingHelpers.ReplaceAll(TextInfo.Text, "&Z", sp.Labels.Z)
        End Select
    End Sub

    Public Sub ComputeAxisLimits(ByRef Axis As Charting2.AxisParmsType)
        Dim i As Integer
        Dim locked As Integer = 0
        Dim j As Double
        Dim k As Double
        ' Starts from the rounded data extents and only ever widens them; MinDoubleLimit and
        ' LargeConstant act as "not set" markers for the line and point limits.
        Dim dataMax As Double = Axis.Ref.DataMaxNice
        Dim dataMin As Double = Axis.Ref.DataMinNice
        Dim logBase As Double
        ' The tick counts are cleared so they stay 0 unless MajorType 3 reads explicit lists
        ' below.
        Axis.Ref.NMajor = 0
        Axis.Ref.NMinor = 0
        If (Axis.Ref.MaxLine <> AppGlobals.MinDoubleLimit) And (Axis.Ref.MaxLine <> AppGlobals.LargeConstant) Then dataMax = SpecialFunctions.Maximum(Axis.Ref.DataMaxNice, Axis.Ref.MaxLine)
        If (Axis.Ref.MaxRefPt <> AppGlobals.MinDoubleLimit) Then dataMax = SpecialFunctions.Maximum(dataMax, Axis.Ref.MaxRefPt)

        If (Axis.Ref.MinLine <> AppGlobals.MinDoubleLimit) And (Axis.Ref.MinLine <> AppGlobals.LargeConstant) Then dataMin = SpecialFunctions.Minimum(Axis.Ref.DataMinNice, Axis.Ref.MinLine)
        If (Axis.Ref.MinRefPt <> AppGlobals.MinDoubleLimit) Then dataMin = SpecialFunctions.Minimum(dataMin, Axis.Ref.MinRefPt)
        If Axis.Ref.MajorType = 3 Then
            ' The lists are taken to be ascending: entry 1 widens the minimum and entry N widens
            ' the maximum.
            Call PlotDataReader.ReadPlotData(Axis.Ref.MajorList, Axis.Ref.NMajor, Axis.Ref.XMajor)
            Call PlotDataReader.ReadPlotData(Axis.Ref.MinorList, Axis.Ref.NMinor, Axis.Ref.XMinor)
            If Axis.Ref.NMajor > 0 Then
                dataMax = SpecialFunctions.Maximum(dataMax, Axis.Ref.XMajor(Axis.Ref.NMajor))
                dataMin = SpecialFunctions.Minimum(dataMin, Axis.Ref.XMajor(1))
            End If
            If Axis.Ref.NMinor > 0 Then
                dataMax = SpecialFunctions.Maximum(dataMax, Axis.Ref.XMinor(Axis.Ref.NMinor))
                dataMin = SpecialFunctions.Minimum(dataMin, Axis.Ref.XMinor(1))
            End If
        End If
        ' locked is a bit mask: 1 means the minimum is user-set, 2 the maximum, 3 both. For a
        ' Scale other than 1 or 2, Minimum and Maximum keep their incoming values and are only
        ' padded.
        Select Case Axis.Scale
            Case 1
                If Axis.Ref.MinPlot = AppGlobals.MinDoubleLimit Then
                    Axis.Ref.Minimum = dataMin
                Else
                    Axis.Ref.Minimum = Axis.Ref.MinPlot
                    locked = 1
                End If
                If Axis.Ref.MaxPlot = AppGlobals.MinDoubleLimit Then
                    Axis.Ref.Maximum = dataMax
                Else
                    Axis.Ref.Maximum = Axis.Ref.MaxPlot
                    locked = locked + 2
                End If
            Case 2
                If Axis.Ref.MinPlot = AppGlobals.MinDoubleLimit Then
                    Axis.Ref.Minimum = dataMin
                Else
                    Axis.Ref.Minimum = Axis.Ref.MinPlot
                    locked = 1
                End If
                If Axis.Ref.MaxPlot = AppGlobals.MinDoubleLimit Then
                    Axis.Ref.Maximum = dataMax
                Else
                    Axis.Ref.Maximum = Axis.Ref.MaxPlot
                    locked = locked + 2
                End If
                ' The stored id is offset by 2, so id 8 gives base 10.
                logBase = Axis.LogBaseId + 2
                ' With nothing locked, the log-scale limits stay as the data values.
                If locked > 0 Then
                    Select Case locked
                        Case 1
                            ' Only the data-derived limit is raised to a power; a user-set limit,
                            ' and both limits when locked is 3, are used as they stand.
                            Axis.Ref.Maximum = logBase ^ (Axis.Ref.Maximum)
                        Case 2
                            Axis.Ref.Minimum = logBase ^ (Axis.Ref.Minimum)
                    End Select
                    ' A non-positive maximum has no logarithm, so fixed exponents 0 and -3 are
                    ' used instead.
                    If Axis.Ref.Maximum <= 0 Then
                        Axis.Ref.Maximum = 0.0#
                        Axis.Ref.Minimum = -3.0#
                    Else
                        ' A non-positive minimum is put three powers of the base below the
                        ' maximum, e.g. 0.25 for a maximum of 250 in base 10.
                        If Axis.Ref.Minimum <= 0 Then Axis.Ref.Minimum = Axis.Ref.Maximum / (logBase ^ 3)
                        k = SpecialFunctions.IntegerLogBase(Axis.Ref.Maximum, logBase)
                        j = SpecialFunctions.IntegerLogBase(Axis.Ref.Minimum, logBase)
                        ' Int floors in every branch, so the lower exponent rounds down: -1.3
                        ' becomes -2 and 0.7 becomes 0.
                        If j < 0 Then
                            i = CInt(Int(j))
                        ElseIf j = 0 Then
                            i = 0
                        Else
                            i = CInt(Int(j))
                        End If
                        Axis.Ref.Minimum = i
                        ' Fix on a negative value and Abs(Int(-k)) on a positive one both round
                        ' up, so the upper exponent is the ceiling: -2.5 becomes -2 and 2.4
                        ' becomes 3.
                        If k < 0 Then
                            i = CInt(Fix(k))
                        ElseIf k = 0 Then
                            i = 0
                        Else
                            i = CInt(Math.Abs(Int(-k)))
                        End If
                        Axis.Ref.Maximum = i
                    End If
                End If
        End Select
        ' Padding runs on every scale, after the log limits have become exponents.
        Call PlotMath.PadRange(Axis.Ref.Minimum, Axis.Ref.Maximum)
    End Sub

    Public Sub SetAxisBounds(ByRef Axis As Charting2.AxisParmsType, ByVal Left As Double, ByVal Right As Double, ByRef Lines As Charting2.MetaType)
    End Sub

    Public Sub ComputeTickLayout2(ByRef Ref As Charting2.MetaRefNumbersType)
        Ref.S = ""
        Dim TempNumber As Double = Ref.InMax - Ref.InMin
        ' An empty or inverted span gets a fixed three-tick layout one unit wide, centred on
        ' InMin, and skips the NiceStep arithmetic.
        If TempNumber <= 0 Then
            Ref.Range = 1.0#
            Ref.Interval = 1.0#
            Ref.Decimals = 1
            Ref.OutMin = Ref.InMin - 0.5
            Ref.OutMax = Ref.InMin + 0.5
            Ref.RangeRatio = 1.0#
            Ref.NumTicks = 3
            Ref.NumActiveTicks = 3
            ReDim Ref.X(Ref.NumTicks)
            Ref.X(1) = Ref.OutMin
            Ref.X(2) = Ref.InMin
            Ref.X(3) = Ref.OutMax
            Exit Sub
        End If
        Ref.Range = PlotHelpers2.NiceStep(Ref.InMax - Ref.InMin, Ref.Base, 1)
        ' Dividing by TargetTicks - 1 spreads the nice range over the number of gaps, not the
        ' number of ticks.
        Ref.Interval = PlotHelpers2.NiceStep((Ref.Range / (Ref.TargetTicks - 1)), Ref.Base, 0)
        ' Decimals comes from the interval's exponent, clamped at 0: an interval of 0.2 in base 10
        ' gives 1, while 5 gives 0.
        Ref.Decimals = CInt(-Math.Floor(PlotHelpers2.LogBase(Ref.Interval, Ref.Base)))
        If Ref.Decimals < 0 Then Ref.Decimals = 0
        ' Both ends snap outward to multiples of Interval so the ticks enclose the input span.
        Ref.OutMin = Math.Floor(Ref.InMin / Ref.Interval) * Ref.Interval
        Ref.OutMax = Math.Ceiling(Ref.InMax / Ref.Interval) * Ref.Interval
        ' The extra 1000 slots give headroom so the loop below cannot outgrow the array before it
        ' is trimmed.
        Dim Size As Integer = CInt(Ref.Range / Ref.Interval + 1000.0#)
        ReDim Ref.X(Size)
        Ref.NumTicks = 0
        Ref.NumActiveTicks = 0
        ' The half-interval slack keeps rounding drift in the running Double from dropping the
        ' last tick. With InMin 3, InMax 17 and an Interval of 5, ticks are 0, 5, 10, 15, 20, and
        ' only 5, 10 and 15 count as active.
        For L As Double = Ref.OutMin To Ref.OutMax + 0.5 * Ref.Interval Step Ref.Interval
            Ref.NumTicks = Ref.NumTicks + 1
            Ref.X(Ref.NumTicks) = L
            If Ref.InMin <= L And L <= Ref.InMax Then Ref.NumActiveTicks = Ref.NumActiveTicks + 1
        Next
        ' OutMax is reset to the last tick actually produced, so it matches X after any rounding
        ' drift.
        Ref.OutMax = Ref.X(Ref.NumTicks)
        ReDim Preserve Ref.X(Ref.NumTicks)
        ' RangeRatio is the percent of the tick span that the data covers, truncated: 100 × 14 /
        ' 20 gives 70 in the example above.
        Ref.RangeRatio = Int((100.0# * (Ref.InMax - Ref.InMin)) / (Ref.OutMax - Ref.OutMin))
    End Sub
End Module
End Namespace
