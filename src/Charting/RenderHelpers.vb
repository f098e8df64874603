' Converts colours between packed RGB() integers and per-entry channel sets, builds blended colour
' rows and shuffled grid orders, drives the colour-editing panel, and loads and saves recent-item
' lists in the main settings file. A GroupEntry carries a packed ColorValue plus Channels(0..5) of
' three Values each. SetCounterBounds turns a source space into Channels(1) and then derives the
' target from it, so a conversion between two non-RGB spaces goes through RGB. Panel edits go
' through ApplyColorInput or UpdateCellColor, which set options.Updating while they rewrite
' channel text boxes. Each Sort* routine or MoveToFront reorders a list from index 1 and rewrites
' its section, and the matching Fill* or Init routine reads those keys back.
Namespace Charting
    ''' <summary>
    ''' Module members keep no state of their own; they share it through AppGlobals and the ByRef
    ''' structures and panel passed in.
    ''' </summary>
    Module RenderHelpers
        ''' <summary>
        ''' Carries the entry's colour from one colour space to another: -1 is ColorValue, 1 the
        ''' RGB channels, 3 HSV, 4 HSI and 5 XYZ. The colour passes through the RGB channels.
        ''' </summary>
        Public Sub SetCounterBounds(ByRef lowerBound As Integer, ByRef upperBound As Integer, ByRef entry As PassStructures.GroupEntry)
            ' lowerBound names the space that holds the current colour, and its converter fills
            ' Channels(1) from it. A value of 1, or any value not listed, leaves Channels(1) as it
            ' is, so a caller with an RGB source must already have filled it. Example:
            ' SetCounterBounds(-1, 3, e) with ColorValue 33023 first unpacks RGB (255,128,0).
            Select Case lowerBound
                Case -1
                    SplitColorBytes(entry)
                Case 3
                    ConvertHsvToRgb(entry)
                Case 4
                    ConvertHslToRgb(entry)
                Case 5
                    ConvertXyzToRgb(entry)
            End Select
            ' upperBound then derives the target from Channels(1). With -1 the channels are packed
            ' through ClampRgb, so a channel outside 0..255 makes ColorValue 0. In the example, 3
            ' then gives HSV (21,255,255): red is largest, hue = 128/255 * 60 = 30.12 degrees, and
            ' 30.12 / 360 * 255 = 21.3 truncates to 21.
            Select Case upperBound
                Case -1
                    entry.ColorValue = ClampRgb(entry.Channels(1).Values(0), entry.Channels(1).Values(1), entry.Channels(1).Values(2))
                Case 3
                    ConvertRgbToHsv(entry)
                Case 4
                    ConvertRgbToHls(entry)
                Case 5
                    ConvertRgbToXyz(entry)
            End Select
        End Sub

        ''' <summary>
        ''' Rebuilds the panel for the current group in a fixed order: grid, cell refresh, handler
        ''' detach, row cells, then the gradient palette and palette groups. DoEvents runs pending
        ''' window messages before RefreshCell. DetachPanelHandler runs before the palettes are
        ''' rebuilt, the same order UpdateCellColor and ApplyColorInput use.
        ''' </summary>
        Public Sub ProcessPage(ByRef options As PassStructures.ProjectOptions, ByRef panel As PASS_2010.PanelFrm)
            ' While Updating is 1, ApplyColorInput returns at once, so text events raised while
            ' the grid is filled do not write back into the group.
            options.Updating = 1
            ApplyColorGrid(options.Groups(options.CurrentGroup), panel)
            options.Updating = 0
            options.Range.Levels = 5000
            options.Range.StartIndex = 15
            System.Windows.Forms.Application.DoEvents()
            RefreshCell(options.Groups(options.CurrentGroup), panel)
            PanelColorizer.DetachPanelHandler(options, panel)
            UpdateRowCells(options.Groups(options.CurrentGroup), panel)
            PanelColorizer.BuildGradientPalette(options, panel)
            BuildPaletteGroups(options, panel)
        End Sub

        ''' <summary>
        ''' Prepares the current group for a fresh page. The caption comes from a resource string,
        ''' Selection becomes -1, the group's active space becomes AppGlobals.PageIndex and its
        ''' colour becomes options.DefaultColor.
        ''' </summary>
        Public Sub InitPageState(ByRef options As PassStructures.ProjectOptions, ByRef panel As PASS_2010.PanelFrm)
            options.Caption = StringTable5.GetResourceId(320582)
            options.Selection = -1
            options.Groups(options.CurrentGroup).Space = AppGlobals.PageIndex
            options.Groups(options.CurrentGroup).ColorValue = options.DefaultColor
            ' Unpacks DefaultColor into Channels(1) and then converts to the space PageIndex
            ' names, so the channel boxes have values in that space. A PageIndex of 1 stops after
            ' the unpack.
            SetCounterBounds(-1, AppGlobals.PageIndex, options.Groups(options.CurrentGroup))
        End Sub

        ''' <summary>
        ''' Handles an edit in the channel text box at position channel. The text is checked and
        ''' limited to 0..255, then stored in the current group's active space. ColorValue and the
        ''' preview swatch are then refreshed, and the palettes too when the selector at index 0
        ''' shows its first item.
        ''' </summary>
        Public Sub ApplyColorInput(ByRef channel As Short, ByRef options As PassStructures.ProjectOptions, ByRef panel As PASS_2010.PanelFrm)
            ' Updating is nonzero while code rewrites a channel box itself (UpdateCellColor,
            ' ProcessPage, and the write-back below), so those writes do not loop back into this
            ' handler.
            If options.Updating <> 0 Then Exit Sub
            Dim inputText As String
            inputText = Trim(CStr(CObj(panel.Controls(StringTable5.GetResourceId(321345)))(channel).Text))
            Dim value As Double
            ' Len of an empty string is 0, which counts as False, so clearing a box changes
            ' nothing and the stored channel keeps its value until a number is typed.
            If Len(inputText) Then
                If IsNumeric(inputText) Then
                    value = CDbl(inputText)
                    ' An out-of-range number beeps and is clamped, not rejected. Example: "300"
                    ' becomes 255 and "-4" becomes 0.
                    If value < 0 Then
                        Beep()
                        value = 0
                    End If
                    If value > 255 Then
                        Beep()
                        value = 255
                    End If
                Else
                    ' Non-numeric text beeps and the box is reset to a resource string. The
                    ' group's channels and ColorValue are left untouched.
                    Beep()
                    CObj(panel.Controls(StringTable5.GetResourceId(321345)))(channel).Text = StringTable5.GetResourceId(1949)
                    Exit Sub
                End If
            Else
                Exit Sub
            End If

            Dim level As Single
            ' The value passes through Single and then CInt, and CInt rounds halves to even, so
            ' "12.5" is stored as 12 and "13.5" as 14.
            level = CSng(value)
            Dim clamped As Double
            ' ClampToRange hands back the level limited to 0..255 in clamped.
            ClampToRange(options.Groups(options.CurrentGroup).Space, channel, level, clamped, panel)
            options.Groups(options.CurrentGroup).Channels(options.Groups(options.CurrentGroup).Space).Values(channel) = CInt(clamped)
            ' Converts the edited space back to RGB and packs ColorValue. The channels of the
            ' other spaces are not recomputed here; they are refreshed the next time
            ' SetCounterBounds targets them.
            SetCounterBounds(options.Groups(options.CurrentGroup).Space, -1, options.Groups(options.CurrentGroup))
            ' The stored value is written back to the box under the Updating guard, so the text
            ' shows what was kept, for example "12" after "12.5", without running this handler
            ' again.
            options.Updating = 1
            CObj(panel.Controls(StringTable5.GetResourceId(321345)))(channel).Text = CStr(options.Groups(options.CurrentGroup).Channels(options.Groups(options.CurrentGroup).Space).Values(channel))
            options.Updating = 0
            ' Swatch 0 previews ColorValue. FromOle reads the same byte order that RGB() packs and
            ' SplitColorBytes unpacks, red in the low byte.
            CObj(panel.Controls(StringTable5.GetResourceId(321356)))(0).BackColor = ColorTranslator.FromOle(options.Groups(options.CurrentGroup).ColorValue)
            PanelColorizer.DetachPanelHandler(options, panel)
            ' Palettes are rebuilt only while this selector's SelectedIndex is 0; UpdateCellColor
            ' decides the same thing from options.AutoRefresh instead.
            If CObj(panel.Controls(StringTable5.GetResourceId(321382)))(0).SelectedIndex = 0 Then
                PanelColorizer.BuildGradientPalette(options, panel)
                BuildPaletteGroups(options, panel)
            End If
        End Sub

        ''' <summary>
        ''' ReDim to 10 gives indexes 0..10. Each group and level gets arrays of its own.
        ''' </summary>
        Public Sub AllocatePageArrays(ByRef options As PassStructures.ProjectOptions)
            ReDim options.Groups(10)
            ' Every GroupEntry needs AllocateRowCells before a converter runs, because the
            ' converters index Channels(n).Values directly.
            AllocateRowCells(options.Groups(0))
            ReDim options.Levels(10)
            ' Each level gets three values, indexes 0..2, matching the three channels of a colour.
            ReDim options.Levels(0).Values(2)
            For index As Integer = 1 To 10
                AllocateRowCells(options.Groups(index))
                ReDim options.Levels(index).Values(2)
            Next
        End Sub

        ''' <summary>
        ''' Gives the entry six channel sets, indexes 0..5, each with three values 0..2. Index 1
        ''' holds RGB, and 3, 4 and 5 are the spaces SetCounterBounds converts. ReDim without
        ''' Preserve builds new arrays, so calling this again resets every channel of the entry to
        ''' 0.
        ''' </summary>
        Public Sub AllocateRowCells(ByRef entry As PassStructures.GroupEntry)
            ReDim entry.Channels(5)
            For index As Integer = 0 To 5
                ReDim entry.Channels(index).Values(2)
            Next
        End Sub

        Public Sub ApplyLayout(ByRef index As Integer, ByRef options As PassStructures.ProjectOptions, ByRef panel As PASS_2010.PanelFrm)

        End Sub

        ''' <summary>
        ''' Non-numeric text gives 0. A number is read in the current culture, as the records' ToString writes it.
        ''' </summary>
        Public Function ParseDoubleOrZero(ByRef text As String) As Double
            ' Empty text and Nothing both fail IsNumeric, so they also give 0.
            Dim result As Double
            If IsNumeric(text) Then
                result = CDbl(text)
            Else
                result = 0
            End If
            ParseDoubleOrZero = result
        End Function

        ''' <summary>
        ''' The stored integer is read as ARGB through Color.FromArgb(Integer), so its top byte is
        ''' the alpha. An integer packed by RGB() has alpha 0 and gives a fully transparent colour,
        ''' and so does 0.
        ''' </summary>
        Public Function GetColorFromPalette(ByVal data As PassStructures.WorksheetData, ByVal index As Integer) As System.Drawing.Color
            GetColorFromPalette = New System.Drawing.Color
            ' index must lie within data.ColorValues; nothing here checks it.
            Dim colorValue As Integer = data.ColorValues(index)
            Select Case colorValue
                Case 0
                    Return System.Drawing.Color.FromArgb(colorValue)
                Case Else
                    Return System.Drawing.Color.FromArgb(colorValue)
            End Select
        End Function

        ''' <summary>
        ''' Converts the text to an integer with NormalizeNumericString and CInt. Values above 15
        ''' are returned unchanged. Values of 15 or less are used as an index into
        ''' AppGlobals.ValueTable, and the entry found there is returned. Example: "20" gives 20,
        ''' "3" gives ValueTable(3). A negative result indexes below 0 and raises
        ''' IndexOutOfRangeException.
        ''' </summary>
        Public Function ToRoundedIndex(ByRef text As String) As Integer
            Dim result As Integer
            Dim value As Integer = CInt(SpecialFunctions.NormalizeNumericString(text))
            If value > 15 Then
                result = value
            Else
                result = AppGlobals.ValueTable(value)
            End If
            ToRoundedIndex = result
        End Function

        ''' <summary>
        ''' Spreads count colours over stopCount stops and fills colors(1..count). colors(0) is left
        ''' at 0. stops is read from index 1. Blending uses each stop's Channels(1) RGB values, so
        ''' every stop needs those filled, not only ColorValue.
        ''' </summary>
        Public Sub FillInterpolatedRow(ByRef count As Integer, ByRef stopCount As Integer, ByRef stops() As PassStructures.GroupEntry, ByRef colors() As Integer)
            ' work is scratch space for one blended colour, so its Channels(1) has to be allocated
            ' before the blend loop writes into it.
            Dim work As PassStructures.GroupEntry
            AllocateRowCells(work)
            ' ReDim replaces colors, so any earlier contents are lost and colors(0) starts at 0.
            ReDim colors(count)
            Dim startValue, endValue, stopIndex, stepIndex, index As Integer
            Dim increments(2) As Double
            Dim slot, lastStep, period As Integer
            Dim stepCounts() As Integer
            Dim position As Integer
            ' With no stops every colour is black; with one stop all count colours repeat
            ' stops(1).ColorValue.
            Select Case stopCount
                Case 0
                    For index = 1 To count
                        colors(index) = RGB(0, 0, 0)
                    Next index
                Case 1
                    For index = 1 To count
                        colors(index) = stops(1).ColorValue
                    Next
                Case Else
                    ' With no more colours than stops nothing is blended, and the first count
                    ' stops are copied in order. Example: count 2 with stopCount 3 gives stops(1)
                    ' and stops(2).
                    If count <= stopCount Then
                        For position = 1 To count
                            colors(position) = stops(position).ColorValue
                        Next
                        Exit Sub
                    End If
                    ' stepCounts(k) is how many colours start at stop k. The count - 1 colours
                    ' before the last stop are dealt round the first period = stopCount - 1 stops.
                    ' index Mod period + 1 starts at slot 2 and wraps to 1. Example: count 7 and
                    ' stopCount 3 give 3 and 3, plus 1 for the last stop, 7 in all. Every blending
                    ' stop gets at least one colour, because count - 1 is at least stopCount here.
                    period = stopCount - 1
                    ReDim stepCounts(stopCount)
                    For index = 1 To count - 1
                        slot = index Mod period + 1
                        stepCounts(slot) = stepCounts(slot) + 1
                    Next index
                    ' In this branch the last stop has exactly one colour, its own ColorValue, so
                    ' the blend never reads stops(stopCount + 1).
                    stepCounts(stopCount) = 1
                    position = 0
                    For stopIndex = 1 To stopCount
                        ' A stop with a single step emits its ColorValue unblended; this is how
                        ' the final colour is placed.
                        Select Case stepCounts(stopIndex)
                            Case 1
                                position = position + 1
                                colors(position) = stops(stopIndex).ColorValue
                            Case Else
                                ' Step sizes per channel, from this stop toward the next, as
                                ' Doubles. Example: a channel going from 0 to 255 over 14 steps
                                ' moves 18.214 per step.
                                For index = 0 To 2
                                    startValue = stops(stopIndex).Channels(1).Values(index)
                                    endValue = stops(stopIndex + 1).Channels(1).Values(index)
                                    increments(index) = (endValue - startValue) / stepCounts(stopIndex)
                                Next
                                lastStep = stepCounts(stopIndex) - 1
                                ' Steps 0..n-1 run from this stop's own channels up to, but not
                                ' including, the next stop's channels, and the next stop supplies
                                ' those as its own first colour. In the 0-to-255 example, step 13
                                ' gives CInt(236.79) = 237 and the 15th colour is the end stop
                                ' itself.
                                For stepIndex = 0 To lastStep
                                    position = position + 1
                                    For index = 0 To 2
                                        work.Channels(1).Values(index) = CInt(stops(stopIndex).Channels(1).Values(index) + increments(index) * stepIndex)
                                        ' Negative results are raised to 0. A channel above 255 is
                                        ' not capped here, and ClampRgb then returns 0 for the
                                        ' whole colour.
                                        If work.Channels(1).Values(index) < 0 Then work.Channels(1).Values(index) = 0
                                    Next index
                                    ' position ends at count, because the step counts add up to
                                    ' (count - 1) + 1.
                                    colors(position) = ClampRgb(work.Channels(1).Values(0), work.Channels(1).Values(1), work.Channels(1).Values(2))
                                Next
                        End Select
                    Next stopIndex
            End Select
        End Sub

        ''' <summary>
        ''' Returns a new System.Drawing.Pen with the integer width converted to Single. Pen holds a
        ''' GDI+ resource, so the caller owns it and must Dispose it.
        ''' </summary>
        Public Function CreatePen(ByVal penColor As System.Drawing.Color, ByVal width As Integer) As System.Drawing.Pen
            Dim pen As New System.Drawing.Pen(penColor, CSng(width))
            Return pen
        End Function

        Public Function CreatePen(ByVal colorValue As Integer, ByVal width As Integer) As System.Drawing.Pen

        End Function

        ''' <summary>
        ''' Unpacks an RGB()-style colour into Channels(1). Red is the low byte and blue is bits
        ''' 16..23. \ binds tighter than Mod. A negative ColorValue yields negative channels, because \
        ''' and Mod keep the sign. Example: 33023 gives red 255, green 128 and blue 0.
        ''' </summary>
        Public Sub SplitColorBytes(ByRef entry As PassStructures.GroupEntry)
            ' ClampRgb packs these channels back as red + green * 256 + blue * 65536, so for
            ' values 0..255 the pair round-trips: (255,128,0) gives 33023 again.
            entry.Channels(1).Values(2) = entry.ColorValue \ 65536 Mod 256
            entry.Channels(1).Values(1) = entry.ColorValue \ 256 Mod 256
            entry.Channels(1).Values(0) = entry.ColorValue Mod 256
        End Sub

        ''' <summary>
        ''' Lays the size x size grid cells out in random order. Cell k in row-major order, which is
        ''' row (k-1) \ size and column (k-1) Mod size, is stored at slot order(k), where order
        ''' ranks random keys through ArgSortDoubles. Slots run 1..size*size and slot 0 stays 0.
        ''' Each cell appears exactly once as long as order(1..total) is a permutation of 1..total.
        ''' Example: size 2 puts (0,0), (0,1), (1,0) and (1,1) into slots 1..4 in a random
        ''' arrangement.
        ''' </summary>
        Public Sub BuildShuffleTable(ByRef size As Integer, ByRef rows() As Integer, ByRef columns() As Integer)
            Dim row, index, lastIndex As Integer
            Dim total As Integer = size * size
            lastIndex = size - 1
            Dim column As Integer
            Dim order(total) As Integer
            ReDim rows(total)
            ReDim columns(total)
            Dim keys(total) As Double
            For index = 1 To total
                ' Rnd with a positive argument returns the next number of the VB random sequence,
                ' so each key is a fresh value in [0,1).
                keys(index) = Rnd(33)
            Next index
            SortRoutines.ArgSortDoubles(total, keys, order)
            index = 0
            For row = 0 To lastIndex
                For column = 0 To lastIndex
                    index = index + 1
                    rows(order(index)) = row
                    columns(order(index)) = column
                Next column
            Next row
            ' Erase frees only the local keys and order arrays; rows and columns stay with the
            ' caller.
            Erase keys
            Erase order
        End Sub

        ''' <summary>
        ''' Builds count + 1 pens and brushes, indexes 0..count, so colors must reach index count.
        ''' Output from FillInterpolatedRow fits, and entry 0 takes the 0 left in its slot 0. Every
        ''' pen has width 1 and every brush pattern 6, and each is passed to its reset helper only
        ''' after its fields are set.
        ''' </summary>
        Public Sub CreateBrushesAndPens(ByRef count As Integer, ByRef colors() As Integer, ByRef brushes() As Charting2.BrushType, ByRef pens() As Charting2.PenType)
            ReDim pens(count)
            ReDim brushes(count)
            Dim index As Integer
            For index = 0 To count
                pens(index).Color = colors(index)
                pens(index).Width = 1
                brushes(index).Color = colors(index)
                brushes(index).Pattern = 6
                PlotHelpers2.ResetPen(pens(index))
                PlotLayoutHelpers.ResetBrush(brushes(index))
            Next index
        End Sub

        Public Sub ApplyStatusLayout(ByRef index As Integer, ByRef data As PassStructures.SubgroupData, ByRef panel As PASS_2010.PanelFrm)
        End Sub

        ''' <summary>
        ''' Refreshes the ten legend swatches from data. Each colour is switched to the page's
        ''' space, its swatch control at that index is recoloured, and data.Values(index) sets
        ''' whether the matching control in a second array is visible. busy is 1 during the loop and
        ''' 0 after it.
        ''' </summary>
        Public Sub UpdateLegendLabels(ByRef busy As Integer, ByRef data As PassStructures.SubgroupData, ByRef panel As PASS_2010.PanelFrm)
            busy = 1
            For index As Integer = 1 To 10
                data.Colors(index).Space = AppGlobals.PageIndex
                ' The parentheses around AppGlobals.PageIndex pass a copy to the ByRef parameter,
                ' so SetCounterBounds cannot change the global.
                SetCounterBounds(-1, (AppGlobals.PageIndex), data.Colors(index))
                CObj(panel.Controls(StringTable5.GetResourceId(321412)))(index).BackColor = ColorTranslator.FromOle(data.Colors(index).ColorValue)
                ' The value converts to Boolean: 0 hides the control and any other value shows it.
                CObj(panel.Controls(StringTable5.GetResourceId(321421)))(index).Visible = data.Values(index)
            Next
            busy = 0
        End Sub

        ''' <summary>
        ''' Sizes the legend for indexes 0..10. Entry 0 gets its channel arrays first, and entries
        ''' 1..10 are then assigned from entry 0.
        ''' </summary>
        Public Sub AllocateLegend(ByRef data As PassStructures.SubgroupData)
            ReDim data.Values(10)
            ReDim data.Colors(10)
            AllocateRowCells(data.Colors(0))
            For index As Integer = 1 To 10
                data.Colors(index) = data.Colors(0)
            Next
        End Sub

        ''' <summary>
        ''' Converts Channels(3), stored on a 0..255 scale, into Channels(1). The stored hue maps
        ''' onto 0..360 degrees, and saturation and value map onto 0..1. Example: (85,255,255) is
        ''' 120 degrees, so sector 2 with fraction 0; red = p = 0, green = value = 1 and blue = t =
        ''' 0 give RGB (0,255,0). ConvertRgbToHsv maps pure green back to 85.
        ''' </summary>
        Public Sub ConvertHsvToRgb(ByRef entry As PassStructures.GroupEntry)
            Dim source As Integer = 3
            Dim blue, fraction, green, hue, red, saturation, value, p, q, t As Double
            Dim sector As Integer
            hue = entry.Channels(source).Values(0) / 255 * 360
            saturation = entry.Channels(source).Values(1) / 255
            value = entry.Channels(source).Values(2) / 255
            ' With saturation 0, p, q and t all equal value, so the sector switch below produces
            ' the same grey these lines set.
            If saturation = 0 Then
                red = value
                green = value
                blue = value
            End If
            hue = hue / 60
            ' hue / 60 picks a 60-degree sector. A stored hue of 255 reaches 360 degrees, which
            ' is red as 0 is, so it is turned back to sector 0.
            If hue >= 6 Then hue = hue - 6
            sector = CInt(Int(hue))
            ' fraction is how far the hue lies into its sector. p is the lowest channel, q falls
            ' and t rises as fraction goes from 0 to 1, and the sector decides which channel gets
            ' which.
            fraction = hue - sector
            p = value * (1 - saturation)
            q = value * (1 - saturation * fraction)
            t = value * (1 - saturation * (1 - fraction))
            Select Case sector
                Case 0
                    red = value
                    green = t
                    blue = p
                Case 1
                    red = q
                    green = value
                    blue = p
                Case 2
                    red = p
                    green = value
                    blue = t
                Case 3
                    red = p
                    green = q
                    blue = value
                Case 4
                    red = t
                    green = p
                    blue = value
                Case Else
                    red = value
                    green = p
                    blue = q
            End Select
            ' CShort rounds to the nearest integer, halves to even, before the 0..255 clamp.
            red = CShort(red * 255)
            green = CShort(green * 255)
            blue = CShort(blue * 255)
            If red > 255 Then red = 255
            If green > 255 Then green = 255
            If blue > 255 Then blue = 255
            If red < 0 Then red = 0
            If green < 0 Then green = 0
            If blue < 0 Then blue = 0
            Dim target As Integer = 1
            entry.Channels(target).Values(0) = CInt(red)
            entry.Channels(target).Values(1) = CInt(green)
            entry.Channels(target).Values(2) = CInt(blue)
        End Sub

        ''' <summary>
        ''' Converts the intensity-based Channels(4) back to RGB, with each stored value scaled to
        ''' 0..1 first. The hue circle is split at 120 and 240 degrees. In each part the angle is
        ''' shifted by a fixed amount so the same formula yields a low, a high and a rest component.
        ''' These go to red, green and blue as (high, rest, low), (low, high, rest) and (rest, low,
        ''' high). Example: saturation 0 makes all three equal to intensity, so (h,0,128) gives
        ''' (128,128,128) for any h.
        ''' </summary>
        Public Sub ConvertHslToRgb(ByRef entry As PassStructures.GroupEntry)
            Dim blue, green, hue, degrees, angle, intensity, red, saturation, low, high, cosine, cosineRest, rest As Double
            Dim source As Integer = 4
            hue = entry.Channels(source).Values(0) / 255
            saturation = entry.Channels(source).Values(1) / 255
            intensity = entry.Channels(source).Values(2) / 255
            degrees = hue * 360
            angle = hue * AppGlobals.TwoPiValue
            If degrees < 120 Then
                low = intensity * (1 - saturation)
                cosine = saturation * System.Math.Cos(angle)
                cosineRest = System.Math.Cos(1.0471975511965967 - angle)
                ' When cosineRest is exactly 0, high falls back to intensity rather than dividing
                ' by zero.
                If cosineRest = 0 Then
                    high = intensity
                Else
                    high = intensity * (1 + cosine / cosineRest)
                End If
                ' rest makes the three components add up to 3 * intensity, so before rounding and
                ' clamping the mean of the RGB channels equals the stored intensity.
                rest = 3 * intensity - (low + high)
                red = high
                green = rest
                blue = low
            Else
                If degrees <= 240 Then
                    angle = angle - 2.094395102393193
                    low = intensity * (1 - saturation)
                    cosine = saturation * System.Math.Cos(angle)
                    cosineRest = System.Math.Cos(1.0471975511965967 - angle)
                    If cosineRest = 0 Then
                        high = intensity
                    Else
                        high = intensity * (1 + cosine / cosineRest)
                    End If
                    rest = 3 * intensity - (low + high)
                    red = low
                    green = high
                    blue = rest
                Else
                    angle = angle - 4.188790204786386
                    low = intensity * (1 - saturation)
                    cosine = saturation * System.Math.Cos(angle)
                    cosineRest = System.Math.Cos(1.0471975511965967 - angle)
                    If cosineRest = 0 Then
                        high = intensity
                    Else
                        high = intensity * (1 + cosine / cosineRest)
                    End If
                    rest = 3 * intensity - (low + high)
                    red = rest
                    green = low
                    blue = high
                End If
            End If
            red = CShort(red * 255)
            green = CShort(green * 255)
            blue = CShort(blue * 255)
            ' High saturation can push a component outside 0..1; such values are clipped here
            ' after scaling and rounding.
            If red > 255 Then red = 255
            If green > 255 Then green = 255
            If blue > 255 Then blue = 255
            If red < 0 Then red = 0
            If green < 0 Then green = 0
            If blue < 0 Then blue = 0
            Dim target As Integer = 1
            entry.Channels(target).Values(0) = CInt(red)
            entry.Channels(target).Values(1) = CInt(green)
            entry.Channels(target).Values(2) = CInt(blue)
        End Sub

        ''' <summary>
        ''' Gives one RGB channel from a hue fraction of the circle and two levels, low and high.
        ''' The value rises from low to high over the first sixth, stays at high up to one half,
        ''' falls back to low by two thirds and then stays at low. The result is scaled to 0..255,
        ''' rounded and clamped. Example: low 0, high 1, hue 0.1 gives 0.6, which is 153; hue 1/3
        ''' gives 255.
        ''' </summary>
        Public Function HueToChannel(ByRef low As Double, ByRef high As Double, ByRef hue As Double) As Integer
            Dim result, channel As Integer
            Dim value As Double
            ' hue is ByRef, so the wrap also changes the caller's variable. It wraps only once, so
            ' an input must lie within -1..2 to land in 0..1.
            If hue < 0 Then hue = hue + 1
            If hue > 1 Then hue = hue - 1
            If hue * 6 < 1 Then
                value = low + (high - low) * hue * 6
            Else
                If hue * 2 < 1 Then
                    value = high
                Else
                    If hue * 3 < 2 Then
                        value = low + (high - low) * (2 / 3 - hue) * 6
                    Else
                        value = low
                    End If
                End If
            End If
            channel = CShort(value * 255)
            If channel > 255 Then channel = 255
            If channel < 0 Then channel = 0
            result = channel
            Return result
        End Function

        ''' <summary>
        ''' Flashes one control. The control chosen by colorKey and index turns black, stays black
        ''' for about delay seconds, and then gets its saved colour back. For the third key it shows
        ''' ValueTable(15) for a second delay before the restore. The second key addresses the
        ''' swatch array used by ApplyColorInput, not an array named by the key itself. A colorKey
        ''' matching none of the keys changes no colour, but the first wait still runs.
        ''' </summary>
        Public Sub ApplyStatusColors(ByRef colorKey As String, ByRef index As Short, ByRef delay As Double, ByRef panel As PASS_2010.PanelFrm)
            Dim savedColor As Integer
            Dim counter As Integer
            Dim startTime, currentTime As Double
            Select Case colorKey
                Case StringTable5.GetResourceId(321430)
                    savedColor = ColorTranslator.ToOle(CObj(panel.Controls(StringTable5.GetResourceId(321430)))(index).BackColor)
                Case StringTable5.GetResourceId(321435)
                    savedColor = ColorTranslator.ToOle(CObj(panel.Controls(StringTable5.GetResourceId(321356)))(index).BackColor)
                Case StringTable5.GetResourceId(321442)
                    savedColor = ColorTranslator.ToOle(CObj(panel.Controls(StringTable5.GetResourceId(321412)))(index).BackColor)
            End Select
            Select Case colorKey
                Case StringTable5.GetResourceId(321430)
                    CObj(panel.Controls(StringTable5.GetResourceId(321430)))(index).BackColor = ColorTranslator.FromOle(&H0)
                Case StringTable5.GetResourceId(321435)
                    CObj(panel.Controls(StringTable5.GetResourceId(321356)))(index).BackColor = ColorTranslator.FromOle(&H0)
                Case StringTable5.GetResourceId(321442)
                    CObj(panel.Controls(StringTable5.GetResourceId(321412)))(index).BackColor = ColorTranslator.FromOle(&H0)
            End Select
            ' DoEvents lets the black colour paint before the busy wait, which holds the UI thread
            ' until it ends.
            System.Windows.Forms.Application.DoEvents()
            startTime = DateAndTime.Timer
            ' DateAndTime.Timer counts seconds since midnight. The wait ends once delay is
            ' exceeded or after 1,000,000 reads, whichever comes first, so on a fast machine a
            ' long delay can end early. Across midnight the difference jumps, and Abs makes that
            ' end the wait at once.
            For counter = 1 To 1000000
                currentTime = DateAndTime.Timer
                If System.Math.Abs(currentTime - startTime) > delay Then Exit For
            Next counter
            ' Only the third key has a second phase; the first two cases are empty and go straight
            ' to the restore.
            Select Case colorKey
                Case StringTable5.GetResourceId(321430)
                Case StringTable5.GetResourceId(321435)
                Case StringTable5.GetResourceId(321442)
                    CObj(panel.Controls(StringTable5.GetResourceId(321412)))(index).BackColor = ColorTranslator.FromOle(AppGlobals.ValueTable(15))
                    System.Windows.Forms.Application.DoEvents()
                    startTime = DateAndTime.Timer
                    For counter = 1 To 1000000
                        currentTime = DateAndTime.Timer
                        If System.Math.Abs(currentTime - startTime) > delay Then Exit For
                    Next counter
            End Select
            ' savedColor was taken in OLE form before the flash, so FromOle gives each control its
            ' earlier colour back.
            Select Case colorKey
                Case StringTable5.GetResourceId(321430)
                    CObj(panel.Controls(StringTable5.GetResourceId(321430)))(index).BackColor = ColorTranslator.FromOle(savedColor)
                Case StringTable5.GetResourceId(321435)
                    CObj(panel.Controls(StringTable5.GetResourceId(321356)))(index).BackColor = ColorTranslator.FromOle(savedColor)
                Case StringTable5.GetResourceId(321442)
                    CObj(panel.Controls(StringTable5.GetResourceId(321412)))(index).BackColor = ColorTranslator.FromOle(savedColor)
            End Select
        End Sub

        Public Sub ApplyLabelStyle(ByRef colorKey As String, ByRef index As Short, ByRef labelText As String, ByRef labelIndex As Short, ByRef panel As PASS_2010.PanelFrm)

        End Sub

        ''' <summary>
        ''' Reads row's legend record from the settings section, under the key built from a prefix
        ''' and the row number. The record is applied only when it splits into exactly 21 fields,
        ''' the layout WriteRowSummary writes: ten values, ten packed colours, then Style. Any other
        ''' count leaves target unchanged. Title is copied from source, not read from the file.
        ''' </summary>
        Public Sub LoadSettingsFromSource(ByRef row As Integer, ByRef target As PassStructures.SubgroupData, ByRef source As PassStructures.SubgroupData)
            Dim parts() As String
            Dim key As String
            ' Str puts a leading space before a non-negative number, and Trim removes it so the
            ' key is the prefix followed directly by the digits.
            key = StringTable5.GetResourceId(321451) & Trim(Str(row))
            Dim index As Integer
            Dim count As Integer
            Dim defaultValue As String
            Dim settingText As String
            defaultValue = StringTable5.GetResourceId(321466)
            settingText = ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(20705), key, defaultValue, 500)
            count = TextUtilities.SplitByAnyChar(settingText, StringTable5.GetResourceId(268574), parts)
            Select Case count
                ' parts is read from index 1 to 21: fields 1..10 are values, 11..20 packed colours
                ' and 21 the style.
                Case 21
                    For index = 1 To 10
                        target.Values(index) = CInt(SpecialFunctions.NormalizeNumericString(parts(index)))
                    Next
                    For index = 1 To 10
                        target.Colors(index).ColorValue = CInt(SpecialFunctions.NormalizeNumericString(parts(index + 10)))
                        ResetCellState(target.Colors(index))
                    Next
                    target.Title = source.Title
                    target.Style = CInt(SpecialFunctions.NormalizeNumericString(parts(21)))
            End Select
        End Sub

        ''' <summary>
        ''' Loads the GridSettings recent and tertiary colours. Slot 0 of each array stays unused,
        ''' and the default is opaque white in the ARGB form the readers take, -1.
        ''' </summary>
        Public Sub InitColorTables()
            Dim key As String
            Dim defaultValue As String
            ' Str gives a leading space only for non-negative numbers; -1 has none, and Trim
            ' handles both cases alike.
            defaultValue = Trim(Str(System.Drawing.Color.White.ToArgb))
            ' Each array is sized to its count with slot 0 unused; a count of 0 gives a one-slot
            ' array and no reads.
            ReDim AppGlobals.GridSettings.SecondaryFormats(AppGlobals.GridSettings.SecondaryCount)
            For index As Integer = 1 To AppGlobals.GridSettings.SecondaryCount
                key = StringTable5.GetResourceId(92433) & Trim(Str(index))
                ' Val reads the leading number of the stored text and CInt converts it, so text
                ' with no leading number gives 0. The section and key prefixes match
                ' WriteLineGroupSection, so colours saved there load back here.
                AppGlobals.GridSettings.SecondaryFormats(index) = CInt(Val(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(321690), key, defaultValue, 500)))
            Next index
            ReDim AppGlobals.GridSettings.TertiaryFormats(AppGlobals.GridSettings.TertiaryCount)
            For index As Integer = 1 To AppGlobals.GridSettings.TertiaryCount
                key = StringTable5.GetResourceId(321707) & Trim(Str(index))
                AppGlobals.GridSettings.TertiaryFormats(index) = CInt(Val(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(321690), key, defaultValue, 500)))
            Next index
        End Sub

        ''' <summary>
        ''' Loads ChartSettings.AltFills(1..AltFillCount) and ExtraFills(1..ExtraFillCount) from the
        ''' fill section. It uses the same key prefixes and section as WriteFillSection kinds 1 and
        ''' 2. Both arrays must already reach their counts, because nothing here resizes them.
        ''' </summary>
        Public Sub FillLabelTable()
            Dim key As String
            For index As Integer = 1 To AppGlobals.ChartSettings.AltFillCount
                key = StringTable5.GetResourceId(92433) & Trim(Str(index))
                WriteFillEntry(StringTable5.GetResourceId(321718), key, AppGlobals.ChartSettings.AltFills(index))
            Next index
            For groupIndex As Integer = 1 To AppGlobals.ChartSettings.ExtraFillCount
                key = StringTable5.GetResourceId(321707) & Trim(Str(groupIndex))
                WriteFillEntry(StringTable5.GetResourceId(321718), key, AppGlobals.ChartSettings.ExtraFills(groupIndex))
            Next groupIndex
        End Sub

        ''' <summary>
        ''' Loads PrintSettings gradients into SecondaryFormats and TertiaryFormats from the section
        ''' and keys WriteGradientSection writes. Both arrays must already reach their counts.
        ''' </summary>
        Public Sub FillSymbolTable()
            Dim key As String
            For index As Integer = 1 To AppGlobals.PrintSettings.SecondaryCount
                key = StringTable5.GetResourceId(92433) & Trim(Str(index))
                WriteGradientEntry(StringTable5.GetResourceId(321733), key, AppGlobals.PrintSettings.SecondaryFormats(index))
            Next index
            For groupIndex As Integer = 1 To AppGlobals.PrintSettings.TertiaryCount
                key = StringTable5.GetResourceId(321707) & Trim(Str(groupIndex))
                WriteGradientEntry(StringTable5.GetResourceId(321733), key, AppGlobals.PrintSettings.TertiaryFormats(groupIndex))
            Next groupIndex
        End Sub

        ''' <summary>
        ''' Loads ColumnSettings line formats from the section and keys WriteLineFormatSection
        ''' writes. Both arrays must already reach their counts.
        ''' </summary>
        Public Sub FillLineTable()
            Dim key As String
            For index As Integer = 1 To AppGlobals.ColumnSettings.SecondaryCount
                key = StringTable5.GetResourceId(92433) & Trim(Str(index))
                WriteLineFormatEntry(StringTable5.GetResourceId(321756), key, AppGlobals.ColumnSettings.SecondaryFormats(index))
            Next index
            For groupIndex As Integer = 1 To AppGlobals.ColumnSettings.TertiaryCount
                key = StringTable5.GetResourceId(321707) & Trim(Str(groupIndex))
                WriteLineFormatEntry(StringTable5.GetResourceId(321756), key, AppGlobals.ColumnSettings.TertiaryFormats(groupIndex))
            Next groupIndex
        End Sub

        ''' <summary>
        ''' Reads one key from the main settings file, taking a shared resource default when the key
        ''' is missing, and PlotParameterReader parses the text into gradient in place.
        ''' </summary>
        Public Sub WriteGradientEntry(ByRef section As String, ByRef key As String, ByRef gradient As Charting2.GradientStructure)
            Dim settings As ScreenLayoutHelper.SettingsFile = ScreenLayoutHelper.SettingsFile.Main
            Dim value As String
            value = ScreenLayoutHelper.ReadIniValue(settings, section, key, StringTable5.GetResourceId(321783), 500)
            PlotParameterReader.ReadGradientSettings(value, gradient)
        End Sub

        ''' <summary>
        ''' Reads one key as WriteGradientEntry does, without the fifth ReadIniValue argument, and
        ''' parses the text into lineGroups in place.
        ''' </summary>
        Public Sub WriteLineGroupEntry(ByRef section As String, ByRef key As String, ByRef lineGroups As Charting2.LineGroupsStructure)
            Dim settings As ScreenLayoutHelper.SettingsFile = ScreenLayoutHelper.SettingsFile.Main
            Dim value As String
            value = ScreenLayoutHelper.ReadIniValue(settings, section, key, StringTable5.GetResourceId(321783))
            PlotParameterReader.ParseLineGroups(value, lineGroups)
        End Sub

        ''' <summary>
        ''' Reads one key without the fifth ReadIniValue argument and parses the text into
        ''' lineFormat in place; FillLineTable loads its lists through this.
        ''' </summary>
        Public Sub WriteLineFormatEntry(ByRef section As String, ByRef key As String, ByRef lineFormat As Charting2.LineFormatStructure)
            Dim settings As ScreenLayoutHelper.SettingsFile = ScreenLayoutHelper.SettingsFile.Main
            Dim value As String
            value = ScreenLayoutHelper.ReadIniValue(settings, section, key, StringTable5.GetResourceId(321783))
            PlotParameterReader.ParseLineFormat(value, lineFormat)
        End Sub

        ''' <summary>
        ''' Reads one key with the shared default and parses the text into symbol in place.
        ''' </summary>
        Public Sub WriteSymbolEntry(ByRef section As String, ByRef key As String, ByRef symbol As Charting2.SymbolStructure)
            Dim settings As ScreenLayoutHelper.SettingsFile = ScreenLayoutHelper.SettingsFile.Main
            Dim value As String
            value = ScreenLayoutHelper.ReadIniValue(settings, section, key, StringTable5.GetResourceId(321783), 500)
            PlotParameterReader.ReadSymbolSettings(value, symbol)
        End Sub

        ''' <summary>
        ''' Reads one key with the shared default and parses the text into fill in place;
        ''' FillLabelTable loads its lists through this.
        ''' </summary>
        Public Sub WriteFillEntry(ByRef section As String, ByRef key As String, ByRef fill As Charting2.FillStructure)
            Dim settings As ScreenLayoutHelper.SettingsFile = ScreenLayoutHelper.SettingsFile.Main
            Dim value As String
            value = ScreenLayoutHelper.ReadIniValue(settings, section, key, StringTable5.GetResourceId(321783), 500)
            PlotParameterReader.ReadFillSettings(value, fill)
        End Sub

        ''' <summary>
        ''' Packs three channels with RGB() only when every one lies in 0..255. A channel outside
        ''' that range makes the whole result 0 instead of being clipped. Example: (255,128,0) gives
        ''' 255 + 128 * 256 = 33023, while (256,0,0) gives 0.
        ''' </summary>
        Public Function ClampRgb(ByRef red As Integer, ByRef green As Integer, ByRef blue As Integer) As Integer
            Dim result As Integer
            Dim rgbValue As Integer = 0
            If red >= 0 Then
                If green >= 0 Then
                    If blue >= 0 Then
                        If red <= 255 Then
                            If green <= 255 Then
                                If blue <= 255 Then
                                    rgbValue = RGB(red, green, blue)
                                End If
                            End If
                        End If
                    End If
                End If
            End If
            result = rgbValue
            Return result
        End Function

        ''' <summary>
        ''' Converts Channels(1) to HSV in Channels(3), each scaled to 0..255 and truncated with
        ''' Int. The reverse converters round with CShort, so a round trip can drift by one step.
        ''' The hue depends on which channel is largest: red gives (g - b)/delta, green 2 + (b -
        ''' r)/delta, blue 4 + (r - g)/delta, in sixths of the circle. Example: pure green gives 2,
        ''' which is 120 degrees, one third of the circle, hue 85.
        ''' </summary>
        Public Sub ConvertRgbToHsv(ByRef entry As PassStructures.GroupEntry)
            Dim source As Integer = 1
            Dim blue, delta, green, hue, maxValue, minValue, red, saturation, value As Double
            red = entry.Channels(source).Values(0) / 255
            green = entry.Channels(source).Values(1) / 255
            blue = entry.Channels(source).Values(2) / 255
            maxValue = SpecialFunctions.Maximum(red, green)
            maxValue = SpecialFunctions.Maximum(maxValue, blue)
            minValue = SpecialFunctions.Minimum(red, green)
            minValue = SpecialFunctions.Minimum(minValue, blue)
            delta = maxValue - minValue
            value = maxValue
            ' Black (max 0) and greys (delta 0) have no defined hue and get hue 0; black also gets
            ' saturation 0.
            If maxValue = 0 Then
                saturation = 0
                hue = 0
            Else
                saturation = delta / maxValue
                If delta = 0 Then
                    hue = 0
                Else
                    If red = maxValue Then
                        hue = (green - blue) / delta
                    Else
                        If green = maxValue Then
                            hue = 2 + (blue - red) / delta
                        Else
                            hue = 4 + (red - green) / delta
                        End If
                    End If
                End If
                hue = 60 * hue
                ' Only the red case can go negative, down to -60 degrees, so one pass of this loop
                ' brings the hue into 0..360.
                Do While hue < 0
                    hue = hue + 360
                Loop
                hue = hue / 360
            End If
            Dim target As Integer = 3
            entry.Channels(target).Values(0) = CInt(Int(hue * 255))
            entry.Channels(target).Values(1) = CInt(Int(saturation * 255))
            entry.Channels(target).Values(2) = CInt(Int(value * 255))
        End Sub

        ''' <summary>
        ''' Converts Channels(1) to the intensity-based form in Channels(4), the counterpart of
        ''' ConvertHslToRgb. Intensity is the mean channel, and saturation is 1 - 3 * (smallest
        ''' share of the sum). The hue angle comes from ArcCosine, is reflected when blue's share
        ''' exceeds green's, and is taken as a fraction of AppGlobals.TwoPiValue. All three are
        ''' scaled to 0..255, rounded and clamped. Example: grey (100,100,100) has shares of 1/3,
        ''' saturation 0 and intensity 100.
        ''' </summary>
        Public Sub ConvertRgbToHls(ByRef entry As PassStructures.GroupEntry)
            Dim blueShare, greenShare, greenBlue, hue, numerator, denominator, intensity, minimum, redShare, redBlue, redGreen, saturation, sum As Double
            Dim source As Integer = 1
            sum = entry.Channels(source).Values(0) + entry.Channels(source).Values(1) + entry.Channels(source).Values(2)
            ' A sum of 0 (black) would divide by zero in the shares, so all three results are set
            ' to 0 instead.
            If sum > 0 Then
                redShare = entry.Channels(source).Values(0) / sum
                greenShare = entry.Channels(source).Values(1) / sum
                blueShare = entry.Channels(source).Values(2) / sum
                minimum = SpecialFunctions.Minimum(redShare, greenShare)
                minimum = SpecialFunctions.Minimum(minimum, blueShare)
                saturation = 1 - 3 * minimum
                intensity = sum / 3 / 255
                redGreen = redShare - greenShare
                redBlue = redShare - blueShare
                greenBlue = greenShare - blueShare
                numerator = (redGreen + redBlue) / 2
                ' Abs keeps Sqrt from receiving a small negative value caused by rounding, which
                ' would give NaN.
                denominator = System.Math.Sqrt(System.Math.Abs(redGreen * redGreen + redBlue * greenBlue))
                ' For greys both numerator and denominator are 0 and the ratio is taken as 0. A
                ' zero denominator with a nonzero numerator gives 1.
                If denominator <> 0 Then
                    hue = numerator / denominator
                Else
                    If numerator = 0 Then
                        hue = 0
                    Else
                        hue = 1
                    End If
                End If
                hue = SpecialFunctions.ArcCosine(hue)
                If blueShare > greenShare Then
                    hue = AppGlobals.TwoPiValue - hue
                End If
                hue = hue / AppGlobals.TwoPiValue
                hue = CShort(hue * 255)
                saturation = CShort(saturation * 255)
                intensity = CShort(intensity * 255)
            Else
                hue = 0
                saturation = 0
                intensity = 0
            End If
            If hue > 255 Then hue = 255
            If saturation > 255 Then saturation = 255
            If intensity > 255 Then intensity = 255
            If hue < 0 Then hue = 0
            If saturation < 0 Then saturation = 0
            If intensity < 0 Then intensity = 0
            Dim target As Integer = 4
            entry.Channels(target).Values(0) = CInt(hue)
            entry.Channels(target).Values(1) = CInt(saturation)
            entry.Channels(target).Values(2) = CInt(intensity)
        End Sub

        ''' <summary>
        ''' Converts Channels(1) to Channels(5) with a fixed 3x3 linear matrix on channels scaled to
        ''' 0..1 and no gamma step, then scales by 255, rounds and clamps. Z can exceed 1: white
        ''' gives X 242, Y 255 and Z 277.6, which is clipped to 255. Because of that clipping,
        ''' ConvertXyzToRgb turns (242,255,255) into (255,254,231), not white.
        ''' </summary>
        Public Sub ConvertRgbToXyz(ByRef entry As PassStructures.GroupEntry)
            Dim blue, green, red, xValue, yValue, zValue As Double
            Dim source As Integer = 1
            red = entry.Channels(source).Values(0) / 255
            green = entry.Channels(source).Values(1) / 255
            blue = entry.Channels(source).Values(2) / 255
            xValue = 0.412453 * red + 0.35758 * green + 0.180423 * blue
            yValue = 0.212671 * red + 0.71516 * green + 0.072169 * blue
            zValue = 0.019334 * red + 0.119193 * green + 0.950227 * blue
            xValue = CShort(xValue * 255)
            yValue = CShort(yValue * 255)
            zValue = CShort(zValue * 255)
            If xValue > 255 Then xValue = 255
            If yValue > 255 Then yValue = 255
            If zValue > 255 Then zValue = 255
            If xValue < 0 Then xValue = 0
            If yValue < 0 Then yValue = 0
            If zValue < 0 Then zValue = 0
            Dim target As Integer = 5
            entry.Channels(target).Values(0) = CInt(xValue)
            entry.Channels(target).Values(1) = CInt(yValue)
            entry.Channels(target).Values(2) = CInt(zValue)
        End Sub

        ''' <summary>
        ''' Puts colorValue into ValueTable(182) and shifts the category-2 entries of ValueTable.
        ''' Each category-2 slot up to colorValue's rank takes the value of the previous category-2
        ''' slot, and the first takes element 0 of keptColors. Example: category-2 slots holding A,
        ''' B, C, D with colorValue C give slots two and three A and B, slot four keeps D, and
        ''' ValueTable(182) becomes C. Nothing changes if colorValue is already in ValueTable(182).
        ''' </summary>
        Public Sub ReorderPalette(ByRef count As Integer, ByRef colorValue As Integer)
            If colorValue = AppGlobals.ValueTable(182) Then Return
            Dim position As Integer = 0
            ' Holds at most 30 kept entries, at indexes 1..30. More than 30 entries with Category
            ' 2 raise IndexOutOfRangeException.
            Dim keptColors(30) As Integer
            Dim keptCount As Integer = 0
            Dim index, firstSlot As Integer
            ' The first pass copies the category-2 values in order and records colorValue's rank
            ' among them; with duplicates the last match wins.
            For index = 1 To AppGlobals.LineSettings.EntryCount
                If AppGlobals.LineSettings.ColorEntries(index).Category = 2 Then
                    keptCount = keptCount + 1
                    keptColors(keptCount) = AppGlobals.ValueTable(index)
                    If colorValue = AppGlobals.ValueTable(index) Then
                        position = keptCount
                    End If
                End If
            Next
            ' When colorValue is not among them, 45 exceeds any count this array can hold, so
            ' every category-2 slot shifts.
            If position = 0 Then
                position = 45
            End If
            keptCount = 0

            firstSlot = 0
            For index = 1 To AppGlobals.LineSettings.EntryCount
                If AppGlobals.LineSettings.ColorEntries(index).Category = 2 Then
                    keptCount = keptCount + 1
                    If firstSlot = 0 Then firstSlot = index
                    ' keptCount passes position before the exit, so slots beyond colorValue's rank
                    ' keep their values.
                    If keptCount > position Then Exit For
                    AppGlobals.ValueTable(index) = keptColors(keptCount - 1)
                End If
            Next
            AppGlobals.ValueTable(182) = colorValue
        End Sub

        ''' <summary>
        ''' Rounds to the nearest integer with halves going up, toward positive infinity. Int
        ''' floors, so the fraction is in [0,1) for negative values too. Examples: 2.5 gives 3, 2.49
        ''' gives 2 and -2.5 gives -2, where CInt would round halves to even.
        ''' </summary>
        Public Function RoundHalfUp(ByRef value As Double) As Integer
            Dim result As Integer
            If (value - Int(value)) < 0.5 Then
                result = CInt(Int(value))
            Else
                result = CInt(Int(value) + 1)
            End If
            RoundHalfUp = result
        End Function

        Public Sub ResetCellState(ByRef entry As PassStructures.GroupEntry)
        End Sub

        Public Sub RefreshCell(ByRef entry As PassStructures.GroupEntry, ByRef panel As PASS_2010.PanelFrm)
        End Sub

        ''' <summary>
        ''' Returns in result the level limited to 0..255; space, channel and panel do not change
        ''' it. Example: 300 gives 255, -3 gives 0, and 12.7 stays 12.7 for the caller's CInt to
        ''' round.
        ''' </summary>
        Public Sub ClampToRange(ByRef space As Integer, ByRef channel As Short, ByRef level As Single, ByRef result As Double, ByRef panel As PASS_2010.PanelFrm)
            Dim border As Double
            Dim maximum As Double = 255
            Dim half As Double = border / 2
            result = level
            If result < 0 Then result = 0
            If result > maximum Then result = maximum
            Dim offset As Double = result - half
            If offset < 0 Then offset = 0
            If offset > maximum - border Then
                offset = maximum - border
            End If
        End Sub

        ''' <summary>
        ''' Entries with Category 2 and those with Category 1 go to two separate numbered key
        ''' series. Each counter advances only on matching entries, so the keys run 1, 2, 3 without
        ''' gaps.
        ''' </summary>
        Public Sub WriteRowLabels()
            Dim key As String
            Dim counter As Integer
            counter = 0
            For index As Integer = 1 To AppGlobals.LineSettings.EntryCount
                If AppGlobals.LineSettings.ColorEntries(index).Category = 2 Then
                    counter = counter + 1
                    key = StringTable5.GetResourceId(92433) & Trim(Str(counter))
                    ' Both series go into the same section. Entries of any other category are not
                    ' written, and Trim(Str(...)) stores each value without Str's leading space.
                    ScreenLayoutHelper.WriteIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(20705), key, Trim(Str(AppGlobals.ValueTable(index))), True)
                End If
            Next index
            counter = 0
            For index As Integer = 1 To AppGlobals.LineSettings.EntryCount
                If AppGlobals.LineSettings.ColorEntries(index).Category = 1 Then
                    counter = counter + 1
                    key = StringTable5.GetResourceId(20417) & Trim(Str(counter))
                    ScreenLayoutHelper.WriteIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(20705), key, Trim(Str(AppGlobals.ValueTable(index))), True)
                End If
            Next index
        End Sub

        Public Sub ApplyRowOptions(ByRef index As Integer, ByRef data As PassStructures.WorksheetData, ByRef panel As PASS_2010.PanelFrm)
        End Sub

        Public Sub ApplyColorGrid(ByRef entry As PassStructures.GroupEntry, ByRef panel As PASS_2010.PanelFrm)
        End Sub

        ''' <summary>
        ''' Sets one channel of the current group's active space from level, recomputes ColorValue
        ''' from that space, shows the stored value in the channel box and updates the display
        ''' chosen by options.DisplayMode. SetCellValue calls it once for each channel.
        ''' </summary>
        Public Sub UpdateCellColor(ByRef options As PassStructures.ProjectOptions, ByRef channel As Short, ByRef level As Single, ByRef panel As PASS_2010.PanelFrm)
            Dim clamped As Double
            ClampToRange(options.Groups(options.CurrentGroup).Space, channel, level, clamped, panel)
            ' CInt rounds halves to even, so a level of 12.5 is stored as 12.
            options.Groups(options.CurrentGroup).Channels(options.Groups(options.CurrentGroup).Space).Values(channel) = CInt(clamped)
            ' Only the active space and the RGB channels are brought up to date here; other spaces
            ' are recomputed when SetCounterBounds next targets them.
            SetCounterBounds(options.Groups(options.CurrentGroup).Space, -1, options.Groups(options.CurrentGroup))
            ' The guard makes ApplyColorInput ignore any text event raised by this write.
            options.Updating = 1
            CObj(panel.Controls(StringTable5.GetResourceId(321345)))(channel).Text = CStr(options.Groups(options.CurrentGroup).Channels(options.Groups(options.CurrentGroup).Space).Values(channel))
            options.Updating = 0
            ' Mode 0 recolours preview swatch 0, and modes 4, 5 to 6 and 8 hand over to
            ' PanelColorizer. Modes 1 to 3, 7 and any other value do nothing here.
            Select Case options.DisplayMode
                Case 0
                    CObj(panel.Controls(StringTable5.GetResourceId(321356)))(0).BackColor = ColorTranslator.FromOle(options.Groups(options.CurrentGroup).ColorValue)
                Case 1, 2, 3
                Case 4
                    PanelColorizer.RefreshPanelState(0, options, panel)
                Case 5, 6
                    PanelColorizer.UpdateLedColors(0, options, panel)
                Case 8
                    PanelColorizer.AttachPanelHandler(options, panel)
                Case Else
            End Select
            PanelColorizer.DetachPanelHandler(options, panel)
            ' With AutoRefresh nonzero the palettes are not rebuilt on every change.
            If options.AutoRefresh <> 0 Then Exit Sub
            PanelColorizer.BuildGradientPalette(options, panel)
            BuildPaletteGroups(options, panel)
        End Sub

        Public Sub UpdateRowCells(ByRef entry As PassStructures.GroupEntry, ByRef panel As PASS_2010.PanelFrm)
            Dim clamped As Double
            Dim level As Single
            For channel As Short = 0 To 2
                level = entry.Channels(entry.Space).Values(channel)
                ClampToRange(entry.Space, channel, level, clamped, panel)
            Next
        End Sub

        ''' <summary>
        ''' Makes colorValue the current group's colour. It is unpacked to RGB and converted to the
        ''' group's space, then each of the three channels goes through UpdateCellColor so the
        ''' boxes, preview and palettes follow. While AutoRefresh is 0 the palettes are therefore
        ''' rebuilt three times, once for each channel.
        ''' </summary>
        Public Sub SetCellValue(ByRef colorValue As Integer, ByRef options As PassStructures.ProjectOptions, ByRef panel As PASS_2010.PanelFrm)
            ' DoEvents runs pending window messages before the colour is replaced.
            System.Windows.Forms.Application.DoEvents()
            options.Groups(options.CurrentGroup).ColorValue = colorValue
            SetCounterBounds(-1, options.Groups(options.CurrentGroup).Space, options.Groups(options.CurrentGroup))
            Dim channel As Short
            Dim level As Single
            For channel = 0 To 2
                level = options.Groups(options.CurrentGroup).Channels(options.Groups(options.CurrentGroup).Space).Values(channel)
                UpdateCellColor(options, channel, level, panel)
            Next

        End Sub

        ''' <summary>
        ''' Blends a 15-colour row for each of the LineSettings.GroupCount groups, from the group's
        ''' colour toward groups(0), with FillInterpolatedRow. SetCounterBounds(-1, 1) unpacks each
        ''' ColorValue into Channels(1), which the blend reads. Its upper bound of 1 matches no
        ''' case, so nothing else is converted. Only groups 1..UsedGroupCount are unpacked, so any
        ''' later groups blend from channels left at 0.
        ''' </summary>
        Public Sub BuildPaletteGroups(ByRef options As PassStructures.ProjectOptions, ByRef panel As PASS_2010.PanelFrm)
            Dim rowColors() As Integer
            Dim baseColor As Integer
            Dim groups(AppGlobals.LineSettings.GroupCount) As PassStructures.GroupEntry
            AllocateRowCells(groups(0))
            For index As Integer = 1 To AppGlobals.LineSettings.GroupCount
                AllocateRowCells(groups(index))
            Next
            Dim pair(2) As PassStructures.GroupEntry
            AllocateRowCells(pair(0))
            For index As Integer = 1 To 2
                AllocateRowCells(pair(index))
            Next
            groups(0).ColorValue = baseColor
            SetCounterBounds(-1, 1, groups(0))
            For index As Integer = 1 To AppGlobals.LineSettings.UsedGroupCount
                SetCounterBounds(-1, 1, groups(index))
            Next
            For groupIndex As Integer = 1 To AppGlobals.LineSettings.GroupCount
                ' pair(0) is not read, because FillInterpolatedRow takes its stops from index 1:
                ' pair(1) is the start stop and pair(2) the end. Each call re-dimensions
                ' rowColors, so only the last row remains after the loop.
                pair(1) = groups(groupIndex)
                pair(2) = groups(0)
                FillInterpolatedRow(15, 2, pair, rowColors)
            Next groupIndex
        End Sub

        ''' <summary>
        ''' Keeps a most-recently-used list in GridSettings.SecondaryFormats(1..SecondaryCount). The
        ''' colour moves to slot 1, or is inserted there, and the entries ahead of its old place
        ''' shift down one. Example: A, B, C, D with C gives C, A, B, D. With a new E it gives E, A,
        ''' B, C, and D is dropped. The list is then written to the settings file.
        ''' </summary>
        Public Sub MoveToFront(ByRef colorValue As Integer)
            Dim found As Integer = 0
            Dim index, shiftIndex, moveIndex As Integer

            For index = 1 To AppGlobals.GridSettings.SecondaryCount
                If AppGlobals.GridSettings.SecondaryFormats(index) = colorValue Then
                    found = index
                    Exit For
                End If
            Next index
            If found = 0 Then
                For shiftIndex = AppGlobals.GridSettings.SecondaryCount To 2 Step -1
                    AppGlobals.GridSettings.SecondaryFormats(shiftIndex) = AppGlobals.GridSettings.SecondaryFormats(shiftIndex - 1)
                Next shiftIndex
                AppGlobals.GridSettings.SecondaryFormats(1) = colorValue
            Else
                If found <> 1 Then
                    For moveIndex = found To 2 Step -1
                        AppGlobals.GridSettings.SecondaryFormats(moveIndex) = AppGlobals.GridSettings.SecondaryFormats(moveIndex - 1)
                    Next moveIndex
                    AppGlobals.GridSettings.SecondaryFormats(1) = colorValue
                End If
            End If
            ' Kind 1 rewrites only the recent list in the colour section that InitColorTables
            ' reads.
            WriteLineGroupSection(1)
        End Sub

        ''' <summary>
        ''' Stores the colour as its ARGB integer, the same form as the White.ToArgb default in
        ''' InitColorTables, so lookups by value match entries loaded from the file.
        ''' </summary>
        Public Sub MoveToFront(ByRef selectedColor As System.Drawing.Color)
            Dim argb As Integer = selectedColor.ToArgb
            MoveToFront(argb)
        End Sub

        ''' <summary>
        ''' Same move-to-front rule as MoveToFront, applied to ReportSettings symbols. Two symbols
        ''' count as equal when SerializeSymbol gives the same text. Shifted and inserted entries go
        ''' through AppHelpers.DeepClone, and the list is written back with WriteSymbolSection(1).
        ''' When the symbol is already first nothing moves, but the section is still rewritten.
        ''' </summary>
        Public Sub SortSymbols(ByRef symbol As Charting2.SymbolStructure)
            Dim index As Integer
            Dim found As Integer = 0
            Dim key As String
            Dim current As String
            key = PlotParameterReader.SerializeSymbol(symbol)
            For index = 1 To AppGlobals.ReportSettings.SecondaryCount
                current = PlotParameterReader.SerializeSymbol(AppGlobals.ReportSettings.SecondaryFormats(index))
                If current = key Then
                    found = index
                    Exit For
                End If
            Next index
            If found = 0 Then
                For index = AppGlobals.ReportSettings.SecondaryCount To 2 Step -1
                    AppGlobals.ReportSettings.SecondaryFormats(index) = AppHelpers.DeepClone(AppGlobals.ReportSettings.SecondaryFormats(index - 1))
                Next index
                AppGlobals.ReportSettings.SecondaryFormats(1) = AppHelpers.DeepClone(symbol)
            Else
                If found <> 1 Then
                    For index = found To 2 Step -1
                        AppGlobals.ReportSettings.SecondaryFormats(index) = AppHelpers.DeepClone(AppGlobals.ReportSettings.SecondaryFormats(index - 1))
                    Next index
                    AppGlobals.ReportSettings.SecondaryFormats(1) = AppHelpers.DeepClone(symbol)
                End If
            End If
            WriteSymbolSection(1)
        End Sub

        ''' <summary>
        ''' Move-to-front for ChartSettings.AltFills. A fill with BrushType 0 matches the first
        ''' stored BrushType 0 fill whatever its other fields, so that entry's place is taken by the
        ''' new fill at the front. Any other fill matches only on identical SerializeFill text.
        ''' </summary>
        Public Sub SortFills(ByRef fill As Charting2.FillStructure)
            Dim index As Integer
            Dim found As Integer = 0
            Dim key As String
            Dim current As String
            key = PlotParameterReader.SerializeFill(fill)

            If fill.BrushType = 0 Then
                For index = 1 To AppGlobals.ChartSettings.AltFillCount
                    If AppGlobals.ChartSettings.AltFills(index).BrushType = 0 Then
                        found = index
                        Exit For
                    End If
                Next index
            Else
                For index = 1 To AppGlobals.ChartSettings.AltFillCount
                    current = PlotParameterReader.SerializeFill(AppGlobals.ChartSettings.AltFills(index))
                    If current = key Then
                        found = index
                        Exit For
                    End If
                Next index
            End If
            If found = 0 Then
                For index = AppGlobals.ChartSettings.AltFillCount To 2 Step -1
                    AppGlobals.ChartSettings.AltFills(index) = AppHelpers.DeepClone(AppGlobals.ChartSettings.AltFills(index - 1))
                Next index
                AppGlobals.ChartSettings.AltFills(1) = AppHelpers.DeepClone(fill)
            Else
                If found <> 1 Then
                    For index = found To 2 Step -1
                        AppGlobals.ChartSettings.AltFills(index) = AppHelpers.DeepClone(AppGlobals.ChartSettings.AltFills(index - 1))
                    Next index
                    AppGlobals.ChartSettings.AltFills(1) = AppHelpers.DeepClone(fill)
                End If
            End If
            WriteFillSection(1)
        End Sub

        ''' <summary>
        ''' Move-to-front for the single line format lineGroups.Group(lineGroups.Grp), placed in
        ''' ColumnSettings.SecondaryFormats and compared by DescribeLineFormat text; the rest of
        ''' lineGroups is not stored. It shares its list with SortLineFormats, so the two reorder
        ''' the same entries.
        ''' </summary>
        Public Sub SortLineGroups(ByRef lineGroups As Charting2.LineGroupsStructure)
            Dim index As Integer
            Dim found As Integer = 0
            Dim key As String
            Dim current As String
            key = PlotParameterReader.DescribeLineFormat(lineGroups.Group(lineGroups.Grp))
            For index = 1 To AppGlobals.ColumnSettings.SecondaryCount
                current = PlotParameterReader.DescribeLineFormat(AppGlobals.ColumnSettings.SecondaryFormats(index))
                If current = key Then
                    found = index
                    Exit For
                End If
            Next index
            If found = 0 Then
                For index = AppGlobals.ColumnSettings.SecondaryCount To 2 Step -1
                    AppGlobals.ColumnSettings.SecondaryFormats(index) = AppHelpers.DeepClone(AppGlobals.ColumnSettings.SecondaryFormats(index - 1))
                Next index
                AppGlobals.ColumnSettings.SecondaryFormats(1) = AppHelpers.DeepClone(lineGroups.Group(lineGroups.Grp))
            Else
                If found <> 1 Then
                    For index = found To 2 Step -1
                        AppGlobals.ColumnSettings.SecondaryFormats(index) = AppHelpers.DeepClone(AppGlobals.ColumnSettings.SecondaryFormats(index - 1))
                    Next index
                    AppGlobals.ColumnSettings.SecondaryFormats(1) = AppHelpers.DeepClone(lineGroups.Group(lineGroups.Grp))
                End If
            End If
            WriteLineFormatSection(1)
        End Sub

        ''' <summary>
        ''' Move-to-front for one line format, using the same list, comparison and write-back as
        ''' SortLineGroups.
        ''' </summary>
        Public Sub SortLineFormats(ByRef lineFormat As Charting2.LineFormatStructure)
            Dim index As Integer
            Dim found As Integer = 0
            Dim key As String
            Dim current As String
            key = PlotParameterReader.DescribeLineFormat(lineFormat)

            For index = 1 To AppGlobals.ColumnSettings.SecondaryCount
                current = PlotParameterReader.DescribeLineFormat(AppGlobals.ColumnSettings.SecondaryFormats(index))
                If current = key Then
                    found = index
                    Exit For
                End If
            Next index
            If found = 0 Then
                For index = AppGlobals.ColumnSettings.SecondaryCount To 2 Step -1
                    AppGlobals.ColumnSettings.SecondaryFormats(index) = AppHelpers.DeepClone(AppGlobals.ColumnSettings.SecondaryFormats(index - 1))
                Next index
                AppGlobals.ColumnSettings.SecondaryFormats(1) = AppHelpers.DeepClone(lineFormat)
            Else
                If found <> 1 Then
                    For index = found To 2 Step -1
                        AppGlobals.ColumnSettings.SecondaryFormats(index) = AppHelpers.DeepClone(AppGlobals.ColumnSettings.SecondaryFormats(index - 1))
                    Next index
                    AppGlobals.ColumnSettings.SecondaryFormats(1) = AppHelpers.DeepClone(lineFormat)
                End If
            End If
            WriteLineFormatSection(1)
        End Sub

        ''' <summary>
        ''' Move-to-front for PrintSettings gradients. They are matched with
        ''' PlotHelpers.AreGradientsEqual rather than by text, and the list is written back with
        ''' WriteGradientSection(1).
        ''' </summary>
        Public Sub SortGradients(ByRef gradient As Charting2.GradientStructure)
            Dim index As Integer
            Dim found As Integer = 0

            For index = 1 To AppGlobals.PrintSettings.SecondaryCount
                If PlotHelpers.AreGradientsEqual(AppGlobals.PrintSettings.SecondaryFormats(index), gradient) Then
                    found = index
                    Exit For
                End If
            Next index
            If found = 0 Then
                For index = AppGlobals.PrintSettings.SecondaryCount To 2 Step -1
                    AppGlobals.PrintSettings.SecondaryFormats(index) = AppHelpers.DeepClone(AppGlobals.PrintSettings.SecondaryFormats(index - 1))
                Next index
                AppGlobals.PrintSettings.SecondaryFormats(1) = AppHelpers.DeepClone(gradient)
            Else
                If found <> 1 Then
                    For index = found To 2 Step -1
                        AppGlobals.PrintSettings.SecondaryFormats(index) = AppHelpers.DeepClone(AppGlobals.PrintSettings.SecondaryFormats(index - 1))
                    Next index
                    AppGlobals.PrintSettings.SecondaryFormats(1) = AppHelpers.DeepClone(gradient)
                End If
            End If
            WriteGradientSection(1)
        End Sub

        ''' <summary>
        ''' Serialises the fill and writes it to the main settings file under section and key, where
        ''' WriteFillEntry reads it back.
        ''' </summary>
        Public Sub WriteFillDefinition(ByRef section As String, ByRef key As String, ByRef fill As Charting2.FillStructure)
            ScreenLayoutHelper.WriteIniValue(ScreenLayoutHelper.SettingsFile.Main, section, key, PlotParameterReader.SerializeFill(fill), True)
        End Sub

        ''' <summary>
        ''' Writes the whole line-group description, every group in it, under section and key.
        ''' </summary>
        Public Sub WriteLineGroupDefinition(ByRef section As String, ByRef key As String, ByRef lineGroups As Charting2.LineGroupsStructure)
            ScreenLayoutHelper.WriteIniValue(ScreenLayoutHelper.SettingsFile.Main, section, key, PlotParameterReader.DescribeLineGroups(lineGroups), True)
        End Sub

        ''' <summary>
        ''' Writes one line format as DescribeLineFormat text, the same text SortLineFormats
        ''' compares.
        ''' </summary>
        Public Sub WriteLineFormatDefinition(ByRef section As String, ByRef key As String, ByRef lineFormat As Charting2.LineFormatStructure)
            ScreenLayoutHelper.WriteIniValue(ScreenLayoutHelper.SettingsFile.Main, section, key, PlotParameterReader.DescribeLineFormat(lineFormat), True)
        End Sub

        ''' <summary>
        ''' Writes one symbol as SerializeSymbol text, the same text SortSymbols compares.
        ''' </summary>
        Public Sub WriteSymbolDefinition(ByRef section As String, ByRef key As String, ByRef symbol As Charting2.SymbolStructure)
            ScreenLayoutHelper.WriteIniValue(ScreenLayoutHelper.SettingsFile.Main, section, key, PlotParameterReader.SerializeSymbol(symbol), True)
        End Sub

        ''' <summary>
        ''' Writes one gradient as SerializeGradient text under section and key.
        ''' </summary>
        Public Sub WriteGradientDefinition(ByRef section As String, ByRef key As String, ByRef gradient As Charting2.GradientStructure)
            ScreenLayoutHelper.WriteIniValue(ScreenLayoutHelper.SettingsFile.Main, section, key, PlotParameterReader.SerializeGradient(gradient), True)
        End Sub

        ''' <summary>
        ''' Kind 1 writes the recent list under the first key prefix and kind 2 the second list
        ''' under the other prefix, both in the gradient section FillSymbolTable reads. Any other
        ''' kind writes nothing. Keys are numbered from 1 to the list's count.
        ''' </summary>
        Public Sub WriteGradientSection(ByVal kind As Integer)
            Dim groupIndex, index As Integer
            Dim section, key As String
            Select Case kind
                Case 1
                    For index = 1 To AppGlobals.PrintSettings.SecondaryCount
                        section = StringTable5.GetResourceId(321733)
                        key = StringTable5.GetResourceId(92433) & Trim(Str(index))
                        WriteGradientDefinition(section, key, AppGlobals.PrintSettings.SecondaryFormats(index))
                    Next index
                Case 2
                    For groupIndex = 1 To AppGlobals.PrintSettings.TertiaryCount
                        section = StringTable5.GetResourceId(321733)
                        key = StringTable5.GetResourceId(321707) & Trim(Str(groupIndex))
                        WriteGradientDefinition(section, key, AppGlobals.PrintSettings.TertiaryFormats(groupIndex))
                    Next groupIndex
            End Select
        End Sub

        ''' <summary>
        ''' Writes row's legend record as 21 fields: ten values, ten packed colours and then Style,
        ''' each of the first 20 followed by the separator. It uses the section and key that
        ''' LoadSettingsFromSource reads and splits. Example: all zeros with style 2 give twenty "0"
        ''' fields and then "2".
        ''' </summary>
        Public Sub WriteRowSummary(ByRef row As Short, ByRef data As PassStructures.SubgroupData)
            Dim key, value As String
            key = StringTable5.GetResourceId(321451) & Trim(Str(row))
            value = ""
            For index As Integer = 1 To 10
                value = value & data.Values(index) & StringTable5.GetResourceId(268574)
            Next
            For index As Integer = 1 To 10
                value = value & data.Colors(index).ColorValue & StringTable5.GetResourceId(268574)
            Next
            value = value & data.Style
            Call ScreenLayoutHelper.WriteIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(20705), key, value, True)
            value = ""
            key = value
        End Sub

        ''' <summary>
        ''' Same layout as WriteGradientSection, for ReportSettings symbols in their own section.
        ''' </summary>
        Public Sub WriteSymbolSection(ByVal kind As Integer)
            Dim groupIndex, index As Integer
            Dim key, section As String
            Select Case kind
                Case 1
                    For index = 1 To AppGlobals.ReportSettings.SecondaryCount
                        key = StringTable5.GetResourceId(92433) & Trim(Str(index))
                        section = StringTable5.GetResourceId(321794)
                        WriteSymbolDefinition(section, key, AppGlobals.ReportSettings.SecondaryFormats(index))
                    Next index
                Case 2
                    For groupIndex = 1 To AppGlobals.ReportSettings.TertiaryCount
                        key = StringTable5.GetResourceId(321707) & Trim(Str(groupIndex))
                        section = StringTable5.GetResourceId(321794)
                        WriteSymbolDefinition(section, key, AppGlobals.ReportSettings.TertiaryFormats(groupIndex))
                    Next groupIndex
            End Select
        End Sub

        ''' <summary>
        ''' Same layout as WriteGradientSection, for ColumnSettings line formats in the section
        ''' FillLineTable reads.
        ''' </summary>
        Public Sub WriteLineFormatSection(ByVal kind As Integer)
            Dim groupIndex, index As Integer
            Dim key, section As String
            Select Case kind
                Case 1
                    For index = 1 To AppGlobals.ColumnSettings.SecondaryCount
                        key = StringTable5.GetResourceId(92433) & Trim(Str(index))
                        section = StringTable5.GetResourceId(321756)
                        WriteLineFormatDefinition(section, key, AppGlobals.ColumnSettings.SecondaryFormats(index))
                    Next index
                Case 2
                    For groupIndex = 1 To AppGlobals.ColumnSettings.TertiaryCount
                        key = StringTable5.GetResourceId(321707) & Trim(Str(groupIndex))
                        section = StringTable5.GetResourceId(321756)
                        WriteLineFormatDefinition(section, key, AppGlobals.ColumnSettings.TertiaryFormats(groupIndex))
                    Next groupIndex
            End Select
        End Sub

        ''' <summary>
        ''' Same layout as WriteGradientSection, for ChartSettings.AltFills (kind 1) and ExtraFills
        ''' (kind 2) in the section FillLabelTable reads.
        ''' </summary>
        Public Sub WriteFillSection(ByVal kind As Integer)
            Dim groupIndex, index As Integer
            Dim key, section As String
            Select Case kind
                Case 1
                    For index = 1 To AppGlobals.ChartSettings.AltFillCount
                        key = StringTable5.GetResourceId(92433) & Trim(Str(index))
                        section = StringTable5.GetResourceId(321718)
                        WriteFillDefinition(section, key, AppGlobals.ChartSettings.AltFills(index))
                    Next index
                Case 2
                    For groupIndex = 1 To AppGlobals.ChartSettings.ExtraFillCount
                        key = StringTable5.GetResourceId(321707) & Trim(Str(groupIndex))
                        section = StringTable5.GetResourceId(321718)
                        WriteFillDefinition(section, key, AppGlobals.ChartSettings.ExtraFills(groupIndex))
                    Next groupIndex
            End Select
        End Sub

        ''' <summary>
        ''' Writes the GridSettings colour integers as plain numbers, without Str's leading space,
        ''' in the section InitColorTables reads, so saved ARGB values such as -1 load back through
        ''' Val.
        ''' </summary>
        Public Sub WriteLineGroupSection(ByVal kind As Integer)
            Dim groupIndex, index As Integer
            Dim key As String
            Select Case kind
                Case 1
                    For index = 1 To AppGlobals.GridSettings.SecondaryCount
                        key = StringTable5.GetResourceId(92433) & Trim(Str(index))
                        ScreenLayoutHelper.WriteIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(321690), key, Trim(Str(AppGlobals.GridSettings.SecondaryFormats(index))), True)
                    Next index
                Case 2
                    For groupIndex = 1 To AppGlobals.GridSettings.TertiaryCount
                        key = StringTable5.GetResourceId(321707) & Trim(Str(groupIndex))
                        ScreenLayoutHelper.WriteIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(321690), key, Trim(Str(AppGlobals.GridSettings.TertiaryFormats(groupIndex))), True)
                    Next groupIndex
            End Select
        End Sub

        ''' <summary>
        ''' Applies the inverse matrix of ConvertRgbToXyz to values scaled to 0..1, then scales,
        ''' rounds and clamps to 0..255. Clipping on either side loses information: stored XYZ
        ''' (242,255,255) gives red 1.0396, which is 265 and is clipped to 255, green 254 and blue
        ''' 231.
        ''' </summary>
        Public Sub ConvertXyzToRgb(ByRef entry As PassStructures.GroupEntry)
            Dim blue, green, red, xValue, yValue, zValue As Double
            Dim source As Integer = 5
            xValue = entry.Channels(source).Values(0) / 255
            yValue = entry.Channels(source).Values(1) / 255
            zValue = entry.Channels(source).Values(2) / 255
            red = 3.240479 * xValue - 1.53715 * yValue - 0.498535 * zValue
            green = -0.969256 * xValue + 1.875992 * yValue + 0.041556 * zValue
            blue = 0.055648 * xValue - 0.204043 * yValue + 1.057311 * zValue
            red = CShort(red * 255)
            green = CShort(green * 255)
            blue = CShort(blue * 255)
            If red > 255 Then red = 255
            If green > 255 Then green = 255
            If blue > 255 Then blue = 255
            If red < 0 Then red = 0
            If green < 0 Then green = 0
            If blue < 0 Then blue = 0
            Dim target As Integer = 1
            entry.Channels(target).Values(0) = CInt(red)
            entry.Channels(target).Values(1) = CInt(green)
            entry.Channels(target).Values(2) = CInt(blue)
        End Sub
    End Module
End Namespace
