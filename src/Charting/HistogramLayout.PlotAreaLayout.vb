Option Strict Off
Option Explicit On
Imports System.Drawing.Imaging
Namespace Charting
Partial Module HistogramLayout
    ''' <summary>
    ''' This computes every margin around the data box in pixels, moving outward from the borders.
    ''' Top and bottom are done first, then left and right. The legend is placed next, then the
    ''' exact axis positions. t is updated in place.
    ''' </summary>
    Public Sub LayoutPlotArea(ByRef t As HistogramType, ByRef e As Graphics)

        'check checkplotsize
        t.Meta.AxisActiveTop = t.AxisTop.Line.Active
        t.Meta.AxisActiveBottom = t.AxisBottom.Line.Active
        t.Meta.AxisActiveLeft = t.AxisLeft.Line.Active
        t.Meta.AxisActiveRight = t.AxisRight.Line.Active

        'allow for top border and title
        'axis top/left is where axis starts
        'for top/left it is at top of axis
        'for right/bottom it is at bottom of axis
        t.Meta.PlotTop = t.PD.BorderTop
        t.Meta.AxisTop = t.PD.BorderTop

        AxisTextDrawing.LayoutTextLine(t.Meta.AxisTop, t.Meta.TitleTop1, e, t.Labs.TitleTop1)
        AxisTextDrawing.LayoutTextLine(t.Meta.AxisTop, t.Meta.TitleTop2, e, t.Labs.TitleTop2)

        If t.Legend.ShowLegend And t.Legend.Inside = 0 Then
            'if legend at top
            Select Case t.Legend.Position
                ' Positions 0 to 2 are top, 3 to 5 bottom, 6 to 8 left, and 9 to 11 right.
                ' Positions 13 to 16 each appear in two side lists, so a corner legend reserves
                ' space both vertically and horizontally.
                Case 0, 1, 2, 13, 14
                    t.Meta.AxisTop = t.Meta.AxisTop + t.Legend.MarginTop
                    t.Legend.Top = t.Meta.AxisTop
                    t.Meta.AxisTop = t.Meta.AxisTop + t.Legend.Height + t.Legend.MarginBottom
            End Select
        End If
        ' i, j, k, m and n are reused scratch values. k is the bottom cursor until the bottom is
        ' stored, then holds tick lengths and measured sizes. m holds a tick length on the left,
        ' then becomes the right cursor. n is a loop counter, then a measured size. Check later
        ' reads before reusing one.
        Dim i, j, k, m, n As Integer

        'collect top labels
        For n = 1 To 0 Step -1
            Select Case t.BorderOrderHort(n)
                Case 0
                    PlotLayoutHelpers.LayoutBorderSegment(t.Meta.AxisTop, t.BorderDotHort.Active, t.BorderDotHort.Position, 0, t.BorderDotHort.MarginOutside, t.BorderDotHort.LeftOrTop, t.BorderDotHort.Width, t.BorderDotHort.Frame.Group(0).Style.Width, t.BorderDotHort.MarginInside)
                Case 1
                    ' The histogram's border box pools its groups (DrawHistogramBorders), so its band holds one box.
                    PlotLayoutHelpers.LayoutBorderBox(t.Meta.AxisTop, t.BorderBoxHort, 0, 1)
            End Select
        Next


        ''''''''''''''''''''''''''''''''''
        '''    X Axis Labels (top)
        ''''''''''''''''''''''''''''''''''
        'collect the dimensions of x axis labels - top
        AxisTextDrawing.LayoutTextLine(t.Meta.AxisTop, t.Meta.AxisLabelTop, e, t.AxisTop.Label)

        'allow for the reference value, if it is displayed
        'collect any extra height and width of label
        'top of a first X axis ref is the bottom of the x label
        'for rotated labs, only make sure that the label stays inside the plot
        'if axis is above data plotting area (left of data plot)
        If t.AxisTop.Ref.Active Then
            'add the diagonal + 1/2 the extra vert length
            Select Case t.AxisTop.Ref.Label.Rotation
                Case 0
                    t.Meta.AxisTop = t.Meta.AxisTop + t.AxisTop.Ref.LabHeight
                Case Else
                    Dim g As Integer
                    g = 90 - CInt(Math.Abs(t.AxisTop.Ref.Label.Rotation))
                    ' The vertical room for a rotated label is W*cos(g) + H/2*sin(g), with g = 90
                    ' - |rotation|. For example, at 45 degrees with W = 40 and H = 10, this gives
                    ' 40*0.707 + 5*0.707, about 32. At 90 degrees it reduces to the full width.
                    t.Meta.AxisTop = t.Meta.AxisTop + (t.AxisTop.Ref.LabWidth * GraphicsHelpers.CosDegrees(g) + t.AxisTop.Ref.LabHeight / 2 * GraphicsHelpers.SinDegrees(g))
            End Select
            'add margin around text
            'above at axis top
            t.Meta.AxisTop = t.Meta.AxisTop + t.AxisTop.Ref.Label.MarginAbove + t.AxisTop.Ref.Label.MarginBelow
        End If

        ''''''''''''''''''''''''''''
        ' Axis Label spacing
        ''''''''''''''''''''''''''''
        'check for tick marks, if on then add the length outside the axis
        j = GraphicsHelpers.GetTickmarkLength(t.AxisTop.TickMajor)
        m = GraphicsHelpers.GetTickmarkLength(t.AxisTop.TickMinor)
        ' DataTickLength is cleared first, so it adds nothing to the maximum. Only the major and
        ' minor tick lengths decide the space outside the axis.
        t.AxisTop.DataTickLength = 0
        t.Meta.AxisTop = t.Meta.AxisTop + SpecialFunctions.Maximum(j, m, t.AxisTop.DataTickLength)

        'check for axis, if on then add half the width
        If t.AxisTop.Line.Active Then
            ' Only half the line width is added, since the other half of the stroke lies on the
            ' data side of the line's position.
            t.Meta.AxisTop = t.Meta.AxisTop + t.AxisTop.Line.Group(0).Style.Width / 2
        End If
        ' AxisLineTop is taken after the ticks and half the line width but before the extension
        ' gap. The axis line therefore sits outside the gap, and AxisTop is the true data edge.
        ' ComputeExactAxisPosition reads these AxisLine values at the end.
        t.Meta.AxisLineTop = t.Meta.AxisTop


        ' add space for top data extension
        t.Meta.AxisTop = t.Meta.AxisTop + t.Meta.ExtendYBottom

        t.Meta.LegendTop = t.Meta.AxisTop + t.Legend.Label.MarginAbove + t.Legend.Label.MarginBelow
        ' The legend's top is set below the data edge by its label margins plus a value derived
        ' from the font size.
        t.Meta.LegendTop = t.Meta.LegendTop + PlotHelpers2.ClassifyRange(t.Legend.Label.Font.Size)

        '''''''''''''''''''''''''
        'Bottom Labs
        '''''''''''''''''''''''''

        'for the previous calculations, let:
        'axis_t = top of axis, is usually where the axis starts
        'base = starting point for bottom axis, can be the same as top (that is, when the axis intercepts the bottom/left of plot)

        'take the axis height
        t.Meta.AxisBottom = t.Meta.AxisTop + t.PD.DataHeight

        'assign a working varible to it
        k = t.Meta.AxisBottom

        'start with added space for bottom data extension;
        k = k + t.Meta.ExtendYTop
        ' k starts at the data bottom and only grows outward: extension gap, axis line, ticks,
        ' reference, label, border rows, legend, then titles. This mirrors the top order.
        t.Meta.AxisLineBottom = k

        'check for axis, if on then add half the width
        If t.AxisBottom.Line.Active Then
            ' k is an Integer, so a fractional half width such as 1.5 is rounded on assignment,
            ' with ties going to the even value.
            k = k + t.AxisBottom.Line.Group(0).Style.Width / 2
        End If

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' add space required for extending ticks beyond axis
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        'check for tick marks, if on then add the length outside the axis
        j = GraphicsHelpers.GetTickmarkLength(t.AxisBottom.TickMajor)
        m = GraphicsHelpers.GetTickmarkLength(t.AxisBottom.TickMinor)
        t.AxisBottom.DataTickLength = 0
        k = k + SpecialFunctions.Maximum(j, m, t.AxisBottom.DataTickLength)


        If t.AxisBottom.Ref.Active Then
            'add the diagonal + 1/2 the extra vert length
            Select Case t.AxisBottom.Ref.Label.Rotation
                Case 0
                    k = k + t.AxisBottom.Ref.LabHeight
                Case Else
                    Dim g As Integer
                    g = 90 - CInt(Math.Abs(t.AxisBottom.Ref.Label.Rotation))
                    k = k + (t.AxisBottom.Ref.LabWidth * GraphicsHelpers.CosDegrees(g) + t.AxisBottom.Ref.LabHeight / 2 * GraphicsHelpers.SinDegrees(g))
            End Select
            'add margin around text
            'below at axis bottom
            k = k + t.AxisBottom.Ref.Label.MarginAbove + t.AxisBottom.Ref.Label.MarginBelow
        End If

        'get the dimensions of label (before rotating)
        'now where do we place this
        AxisTextDrawing.LayoutTextLine(k, t.Meta.AxisLabelBottom, e, t.AxisBottom.Label)

        'check for bottom labs
        For n = 0 To 1 Step 1
            Select Case t.BorderOrderHort(n)
                Case 0
                    ' The cursor now moves away from the data, so the inside and outside margins
                    ' are passed in the opposite order from the top call, and the side flag is 1
                    ' instead of 0.
                    PlotLayoutHelpers.LayoutBorderSegment(k, t.BorderDotHort.Active, t.BorderDotHort.Position, 1, t.BorderDotHort.MarginInside, t.BorderDotHort.LeftOrTop, t.BorderDotHort.Width, t.BorderDotHort.Frame.Group(0).Style.Width, t.BorderDotHort.MarginOutside)
                Case 1
                    PlotLayoutHelpers.LayoutBorderBox(k, t.BorderBoxHort, 1, 1)
            End Select
        Next

        'check for bottom legend
        If t.Legend.ShowLegend And t.Legend.Inside = 0 Then
            Select Case t.Legend.Position
                Case 3, 4, 5, 15, 16
                    k = k + t.Legend.MarginTop
                    t.Legend.Top = k
                    k = k + t.Legend.Height + t.Legend.MarginBottom
            End Select
        End If

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' titles
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        AxisTextDrawing.LayoutTextLine(k, t.Meta.TitleBottom1, e, t.Labs.TitleBottom1)
        ' PlotBottom and Bottom are read after the bottom titles, so they enclose everything laid
        ' out below the data, not just the data area.
        AxisTextDrawing.LayoutTextLine(k, t.Meta.TitleBottom2, e, t.Labs.TitleBottom2)

        'store the bottom of the data plotting area
        t.Meta.PlotBottom = k

        'here is the very end of the physical space allocated for the graph
        t.Meta.Bottom = k + t.PD.BorderBottom

        '''''''''''''''''''''''''
        ' Y Axis, Left Labels
        '''''''''''''''''''''''''
        'start with a left border
        t.Meta.AxisLeft = t.PD.BorderLeft
        ' PlotLeft is fixed at the border, before any titles or legend on the left.
        t.Meta.PlotLeft = t.Meta.AxisLeft

        'add a bit of white space for left titles
        AxisTextDrawing.LayoutTextLine(t.Meta.AxisLeft, t.Meta.TitleLeft1, e, t.Labs.TitleLeft1)
        AxisTextDrawing.LayoutTextLine(t.Meta.AxisLeft, t.Meta.TitleLeft2, e, t.Labs.TitleLeft2)

        'if legend at left
        If t.Legend.ShowLegend And t.Legend.Inside = 0 Then
            Select Case t.Legend.Position
                Case 6, 7, 8, 13, 15
                    t.Meta.AxisLeft = t.Meta.AxisLeft + t.Legend.MarginLeft
                    t.Legend.Left = t.Meta.AxisLeft
                    t.Meta.AxisLeft = t.Meta.AxisLeft + t.Legend.Width + t.Legend.MarginRight
            End Select
        End If

        'get the dimensions or labels (before rotating)
        'add padding around label
        If t.AxisLeft.Label.Active And Len(t.AxisLeft.Label.Text) > 0 Then

            'special treagment if rotation = -90
            If t.AxisLeft.Label.Rotation = 3 Then
                ' The first measured value is taken as the horizontal room for the label. This
                ' overwrites n and m, and neither is read again before being reassigned.
                PlotLayoutHelpers.MeasureTextLine(t.AxisLeft.Label, n, m, e)
                t.Meta.AxisLeft = t.Meta.AxisLeft + t.AxisLeft.Label.MarginAbove
                t.Meta.AxisLabelLeft = t.Meta.AxisLeft
                t.Meta.AxisLeft = t.Meta.AxisLeft + n + t.AxisLeft.Label.MarginBelow
            Else

                AxisTextDrawing.LayoutTextLine(t.Meta.AxisLeft, t.Meta.AxisLabelLeft, e, t.AxisLeft.Label)
            End If

        End If

        'check for ref label and find its line above the box
        If t.AxisLeft.Ref.Active Then

            'get the half width and height of the "reference x label"

            Select Case t.AxisLeft.Ref.Label.Rotation
                Case 90 'i.e. 90
                    'the reference falls within the left spacing
                    t.Meta.AxisLeft = t.Meta.AxisLeft + t.AxisLeft.Ref.LabHeight
                Case -90 '-90
                    t.Meta.AxisLeft = t.Meta.AxisLeft + t.AxisLeft.Ref.LabHeight
                Case 0 '0
                    t.Meta.AxisLeft = t.Meta.AxisLeft + t.AxisLeft.Ref.LabWidth
                Case Else
                    i = Math.Abs(t.AxisLeft.Ref.Label.Rotation)
                    ' The horizontal sides use |rotation| directly rather than its complement,
                    ' because the needed room is horizontal. For example, at 30 degrees with W =
                    ' 40 and H = 10, this gives 40*0.866 + 10*0.5, about 39.6, rounded by CInt.
                    t.Meta.AxisLeft = CInt(t.Meta.AxisLeft + (t.AxisLeft.Ref.LabWidth * GraphicsHelpers.CosDegrees(i) + t.AxisLeft.Ref.LabHeight * GraphicsHelpers.SinDegrees(i)))
            End Select

            t.Meta.AxisLeft = t.Meta.AxisLeft + t.AxisLeft.Ref.Label.MarginAbove + t.AxisLeft.Ref.Label.MarginBelow
        End If

        ''''''''''''''''''''''''''''
        ' Axis Labs spacing
        ''''''''''''''''''''''''''''
        'the ticks are drawn from the axis
        'so, label placement is affected by the depth of the ticks, outside only of course
        j = GraphicsHelpers.GetTickmarkLength(t.AxisLeft.TickMajor)
        m = GraphicsHelpers.GetTickmarkLength(t.AxisLeft.TickMinor)
        t.AxisLeft.DataTickLength = 0
        t.Meta.AxisLeft = t.Meta.AxisLeft + SpecialFunctions.Maximum(j, m, t.AxisLeft.DataTickLength)

        'check for axis
        If t.AxisLeft.Line.Active Then
            t.Meta.AxisLeft = t.Meta.AxisLeft + t.AxisLeft.Line.Group(0).Style.Width / 2
        End If

        t.Meta.AxisLineLeft = t.Meta.AxisLeft

        ' add space for side data extension
        t.Meta.AxisLeft = t.Meta.AxisLeft + t.Meta.ExtendXLeft

        ''''''''''''''''''''''''
        ' right side is easy now
        ''''''''''''''''''''''''
        t.Meta.AxisRight = t.Meta.AxisLeft + t.PD.DataWidth

        'use another variable to expand for the extended plot area
        m = t.Meta.AxisRight

        ' add space for side data extension
        m = m + t.Meta.ExtendXRight
        ' AxisLineRight is taken right after the extension, before the ticks and the line's half
        ' width are added. On the left, AxisLineLeft is taken after both.
        t.Meta.AxisLineRight = m

        'allow for tick marks
        j = GraphicsHelpers.GetTickmarkLength(t.AxisRight.TickMajor)
        ' k can be reused here because the bottom result is already stored in PlotBottom and
        ' Bottom.
        k = GraphicsHelpers.GetTickmarkLength(t.AxisRight.TickMinor)
        t.AxisRight.DataTickLength = 0
        m = m + SpecialFunctions.Maximum(j, k, t.AxisRight.DataTickLength)

        'and for the line on the left hand side of axis
        If t.AxisRight.Line.Active Then
            m = m + t.AxisRight.Line.Group(0).Style.Width / 2
        End If

        'right ref
        If t.AxisRight.Ref.Active Then

            Select Case t.AxisRight.Ref.Label.Rotation
                Case 90
                    m = CInt(m + t.AxisRight.Ref.LabHeight)
                Case -90
                    m = CInt(m + t.AxisRight.Ref.LabHeight)
                Case 0
                    m = CInt(m + t.AxisRight.Ref.LabWidth)
                Case Else
                    i = Math.Abs(t.AxisRight.Ref.Label.Rotation)
                    m = CInt(m + (t.AxisRight.Ref.LabWidth * GraphicsHelpers.CosDegrees(i) + t.AxisRight.Ref.LabHeight * GraphicsHelpers.SinDegrees(i)))
            End Select

            m = m + t.AxisRight.Ref.Label.MarginAbove + t.AxisRight.Ref.Label.MarginBelow
        End If

        'now allow for label placement

        'get the dimensions or labels (before rotating)
        'add padding around label
        If t.AxisRight.Label.Active And Len(t.AxisRight.Label.Text) > 0 Then
            'special treagment if rotation = -90
            If t.AxisRight.Label.Rotation = 3 Then
                Call PlotLayoutHelpers.MeasureTextLine(t.AxisRight.Label, k, j, e)
                m = m + t.AxisRight.Label.MarginAbove
                t.Meta.AxisLabelRight = m
                m = CInt(m + (k + t.AxisRight.Label.MarginBelow))
            Else
                AxisTextDrawing.LayoutTextLine(m, t.Meta.AxisLabelRight, e, t.AxisRight.Label)
            End If
        End If

        ' check for legend on the right
        If t.Legend.ShowLegend And t.Legend.Inside = 0 Then
            Select Case t.Legend.Position
                Case 9, 10, 11, 14, 16
                    m = m + t.Legend.MarginLeft
                    t.Legend.Left = m
                    m = m + t.Legend.Width + t.Legend.MarginRight
            End Select
        End If

        'use m to collect the furthest point on the right
        AxisTextDrawing.LayoutTextLine(m, t.Meta.TitleRight1, e, t.Labs.TitleRight1)
        AxisTextDrawing.LayoutTextLine(m, t.Meta.TitleRight2, e, t.Labs.TitleRight2)

        '****************************************************
        '        Fill Outside Legends
        '****************************************************

        'check to see if the screen allows a top to bottom legend on the outside
        If t.Legend.ShowLegend And t.Legend.Position = 12 Then
            ' Position 12 is centred on the data box in both directions. For example, with AxisTop
            ' 50, AxisBottom 350 and Height 100, Top = 50 + (300 - 100) / 2 = 150. If the legend
            ' is taller than the span, it is pinned to AxisTop.
            i = Math.Abs(t.Meta.AxisBottom - t.Meta.AxisTop)
            If i > t.Legend.Height Then
                'yes, so put the legend to the same top/bottom position
                t.Legend.Top = CInt(t.Meta.AxisTop + (i - t.Legend.Height) / 2)
            Else
                'not enough space, so start legend at top of axis
                t.Legend.Top = t.Meta.AxisTop
            End If

            j = Math.Abs(t.Meta.AxisLeft - t.Meta.AxisRight)
            If j > t.Legend.Width Then
                t.Legend.Left = CInt(t.Meta.AxisLeft + (j - t.Legend.Width) / 2)
            Else
                t.Legend.Left = t.Meta.AxisLeft
            End If

        End If

        ''''''''''''''''''''''''''''''''''''''''''''''''''
        'Fill inside legends (only based copies from above
        '''''''''''''''''''''''''''''''''''''''''''''''''''
        If t.Legend.ShowLegend Then
            If t.Legend.Inside = 1 Then
                'center legend vertically on inside of graph
                Select Case t.Legend.Position
                    Case 9, 10, 11
                        t.Legend.Left = t.Meta.AxisRight - t.Legend.Width - t.Legend.MarginRight
                    Case 0, 1, 2
                        t.Legend.Top = t.Meta.AxisTop + t.Legend.MarginTop
                    Case 6, 7, 8
                        t.Legend.Left = t.Meta.AxisLeft + t.Legend.MarginLeft
                    Case 3, 4, 5
                        t.Legend.Top = t.Meta.AxisBottom - t.Legend.Height - t.Legend.MarginBottom
                End Select
            End If

            'check to see if the screen allows a top to bottom legend
            'or a L to R legend
            Select Case t.Legend.Position
                Case 6, 9
                    If t.Legend.Inside = 0 Then
                        'if there is an outside legend on the left, don't use the inside top
                        t.Legend.Top = t.Meta.AxisTop
                    Else
                        t.Legend.Top = t.Meta.AxisTop + t.Legend.MarginTop
                    End If
                Case 7, 10
                    i = Math.Abs(t.Meta.AxisBottom - t.Meta.AxisTop)
                    If i > t.Legend.Height Then
                        t.Legend.Top = CInt(t.Meta.AxisTop + (i - t.Legend.Height) / 2)
                    Else
                        t.Legend.Top = t.Meta.AxisTop
                    End If
                Case 8, 11
                    If t.Legend.Inside = 0 Then
                        i = Math.Abs(t.Meta.AxisBottom - t.Meta.AxisTop)
                        If i > t.Legend.Height Then
                            ' This bottom-aligns the legend, so Top equals AxisBottom minus Height
                            ' whenever the axis span is taller than the legend.
                            t.Legend.Top = t.Meta.AxisTop + (i - t.Legend.Height)
                        Else
                            'not enough space, so start legend at top of axis
                            t.Legend.Top = t.Meta.AxisTop
                        End If
                    Else
                        'inside bottom has to be moved up
                        t.Legend.Top = t.Meta.AxisBottom - t.Legend.Height - t.Legend.MarginBottom
                    End If
                Case 0, 3
                    If t.Legend.Inside = 0 Then
                        'if there is an outside legend on the left, don't use the inside bottom
                        t.Legend.Left = t.Meta.AxisLeft
                    Else
                        t.Legend.Left = t.Meta.AxisLeft + t.Legend.MarginLeft
                    End If
                Case 1, 4
                    i = Math.Abs(t.Meta.AxisLeft - t.Meta.AxisRight)
                    If i > t.Legend.Width Then
                        t.Legend.Left = CInt(t.Meta.AxisLeft + (i - t.Legend.Width) / 2)
                    Else
                        t.Legend.Left = t.Meta.AxisLeft
                    End If
                Case 2, 5
                    If t.Legend.Inside = 0 Then
                        i = Math.Abs(t.Meta.AxisLeft - t.Meta.AxisRight)
                        If i > t.Legend.Width Then
                            t.Legend.Left = t.Meta.AxisLeft + (i - t.Legend.Width)
                        Else
                            t.Legend.Left = t.Meta.AxisLeft
                        End If
                    Else
                        'inside RIGHT has to be moved sideways
                        t.Legend.Left = t.Meta.AxisRight - t.Legend.MarginRight - t.Legend.Width
                    End If
            End Select

            '****************************************************
            '        Shift inside legend axis placement
            '****************************************************
            If t.Legend.Inside = 1 Then
                ' Inside legends are pushed out by the extension gaps so they line up with the
                ' axis lines rather than the data edge; a corner takes both shifts, whichever side lists it.
                Select Case t.Legend.Position
                    Case 1
                        t.Legend.Top = t.Legend.Top - t.Meta.ExtendYBottom
                    Case 4
                        t.Legend.Top = t.Legend.Top + t.Meta.ExtendYTop
                    Case 10
                        t.Legend.Left = t.Legend.Left + t.Meta.ExtendXRight
                    Case 7
                        t.Legend.Left = t.Legend.Left - t.Meta.ExtendXLeft
                    Case 0, 6
                        t.Legend.Left = t.Legend.Left - t.Meta.ExtendXLeft
                        t.Legend.Top = t.Legend.Top - t.Meta.ExtendYBottom
                    Case 2, 9
                        t.Legend.Top = t.Legend.Top - t.Meta.ExtendYBottom
                        t.Legend.Left = t.Legend.Left + t.Meta.ExtendXRight
                    Case 3, 8
                        t.Legend.Left = t.Legend.Left - t.Meta.ExtendXLeft
                        t.Legend.Top = t.Legend.Top + t.Meta.ExtendYTop
                    Case 5, 11
                        t.Legend.Top = t.Legend.Top + t.Meta.ExtendYTop
                        t.Legend.Left = t.Legend.Left + t.Meta.ExtendXRight
                End Select
            ElseIf t.Legend.Inside = 0 Then
                ' Outside legends are aligned with the axis lines. For example, AxisLeft -
                ' ExtendXLeft equals AxisLineLeft.
                Select Case t.Legend.Position
                    Case 0, 3
                        t.Legend.Left = t.Legend.Left - t.Meta.ExtendXLeft
                    Case 2, 5
                        t.Legend.Left = t.Legend.Left + t.Meta.ExtendXRight
                    Case 6, 9
                        t.Legend.Top = t.Legend.Top - t.Meta.ExtendYBottom
                    Case 8, 11
                        t.Legend.Top = t.Legend.Top + t.Meta.ExtendYTop
                End Select
            End If

        End If

        'the Y Axis Title is placed according to its label position
        'first get its position from the label position

        If t.AxisLeft.Label.Rotation = 3 Then
            'first, get size of title
            PlotLayoutHelpers.MeasureTextLine(t.AxisLeft.Label, k, j, e)
            ' Center the vertical title block with the axPD
            Select Case t.AxisLeft.Label.HortAlign
                ' For this label, HortAlign sets the vertical position. 0 centres the label on
                ' AxisTop, 1 on the middle of the axis, and 2 on AxisBottom. For example, with 40,
                ' 340 and a measured length j of 120, case 1 gives 190 - 60 = 130.
                Case 0
                    t.AxisLeft.Label.VertPosition = CInt(t.Meta.AxisTop - j / 2)
                Case 1
                    t.AxisLeft.Label.VertPosition = CInt((t.Meta.AxisTop + t.Meta.AxisBottom) / 2 - j / 2)
                Case 2
                    t.AxisLeft.Label.VertPosition = CInt(t.Meta.AxisBottom - j / 2)
            End Select

        End If

        If t.AxisRight.Label.Rotation = 3 Then
            'first, get size of title
            PlotLayoutHelpers.MeasureTextLine(t.AxisRight.Label, n, j, e)
            ' Center the vertical title block with the axPD
            Select Case t.AxisRight.Label.HortAlign
                Case 0
                    t.AxisRight.Label.VertPosition = CInt(t.Meta.AxisTop - j / 2)
                Case 1
                    t.AxisRight.Label.VertPosition = CInt((t.Meta.AxisTop + t.Meta.AxisBottom) / 2 - j / 2)
                Case 2
                    t.AxisRight.Label.VertPosition = CInt(t.Meta.AxisBottom - j / 2)
            End Select
        End If

        'add white space on right side
        t.Meta.RightEdge = m + t.PD.BorderRight

        'store the right hand buondary of the data plotting area
        t.Meta.PlotRight = m

        '****************************************************
        '        Shift legend left and up
        '****************************************************
        t.Legend.Top = t.Legend.Top - t.Legend.ShiftV
        ' The manual shift is applied after all placement, even when no legend is shown. A
        ' positive ShiftV moves the legend up and a positive ShiftH moves it right.
        t.Legend.Left = t.Legend.Left + t.Legend.ShiftH

        '****************************************************
        '        Check shift boxes and tick marks inside
        '****************************************************
        t.Meta.AxisExactLeft = PlotLayoutHelpers.ComputeExactAxisPosition(t.AxisLeft.CrossesAxis, t.AxisLeft.ScaleOpposite, t.AxisLeft.LogBaseIdOpposite, t.Meta.AxisLineLeft, t.Meta.AxisLineRight, t.Meta.InterceptX, t.Meta.SlopeX)
        t.Meta.AxisExactRight = PlotLayoutHelpers.ComputeExactAxisPosition(t.AxisRight.CrossesAxis, t.AxisRight.ScaleOpposite, t.AxisRight.LogBaseIdOpposite, t.Meta.AxisLineRight, t.Meta.AxisLineLeft, t.Meta.InterceptX, t.Meta.SlopeX)
        t.Meta.AxisExactTop = PlotLayoutHelpers.ComputeExactAxisPosition(t.AxisTop.CrossesAxis, t.AxisTop.ScaleOpposite, t.AxisTop.LogBaseIdOpposite, t.Meta.AxisLineTop, t.Meta.AxisLineBottom, t.Meta.InterceptY, t.Meta.SlopeY)
        t.Meta.AxisExactBottom = PlotLayoutHelpers.ComputeExactAxisPosition(t.AxisBottom.CrossesAxis, t.AxisBottom.ScaleOpposite, t.AxisBottom.LogBaseIdOpposite, t.Meta.AxisLineBottom, t.Meta.AxisLineTop, t.Meta.InterceptY, t.Meta.SlopeY)

    End Sub

End Module
End Namespace
