' Builds pens and preview images for chart lines with arrow caps, and applies a shared drop-down
' theme. ApplyLineGroupStyle takes the current group of a line-group structure and copies its
' fill. It sizes the copy to the line's extent plus the room its end caps need, turns it into a
' brush and wraps that in a pen with the group's width, caps and dash pattern. RenderLineBitmap
' and RenderLineIcon draw one black one-pixel line with a start cap into a new bitmap returned
' through the ByRef image. The two ApplyDropDownTheme overloads set identical colours, fonts and
' heights on a button's DDWT settings.
Imports System.Drawing.Drawing2D
Imports Controls
Namespace Charting
Partial Module PlotHelpers
    ''' <summary>
    ''' Sets p to a new pen that the caller owns. trType picks the bounds layout: 0 and 5 lay the
    ''' caps along X, 1 and 3 along Y with the fill angle raised by 90 degrees, and 2 raises it by
    ''' 45 degrees and takes its box from ComputeArrowBounds. Any other value leaves the cloned
    ''' fill's bounds and angle as stored.
    ''' </summary>
    Public Sub ApplyLineGroupStyle(ByVal trType As Integer, ByRef lstgrp As Charting2.LineGroupsStructure, ByRef ln As Charting2.LinePointsStructure, ByRef p As Pen)
        Dim bBrush As Brush = Nothing
        Dim CapTemp As GraphicsHelpers.PenCapAdjStructure
        Dim FlBrNul As New Charting2.FillStructure
        Dim CalcAdj As Single
        Dim TheFill As New Charting2.FillStructure

        Dim CurGrp As Integer
        CurGrp = lstgrp.Grp
        ' The fill is deep-cloned so the bounds and angle changes below stay off the group's
        ' stored fill.
        TheFill = AppHelpers.DeepClone(lstgrp.Group(CurGrp).Fill)
        Dim CapS As GraphicsHelpers.PenCapAdjStructure = Nothing
        Dim CapE As GraphicsHelpers.PenCapAdjStructure = Nothing
        Dim CapSWidth As Single
        Dim CapEWidth As Single
        Dim fwidth As Single
        Dim flen As Single
        Dim x1 As Single
        Dim x2 As Single
        Dim CalcAdjust As Single
        Dim hlfmry As Single
        Dim ArrAdjs As Single
        Dim ArrAdje As Single
        Dim ArrAdj As Single
        Dim TrAddLf As Single
        Dim TrAddRt As Single
        Dim TrAddDn As Single
        Dim TrAddUp As Single
        Dim CalcAjs As Single
        Dim CalcAje As Single
        Dim TrLnWdth As Single
        Dim TrLnLent As Single
        Dim TrLnWdth2 As Single
        Dim miny As Single
        Dim minx As Single
        Dim maxx As Single
        Dim maxy As Single
        flen = Math.Abs(ln.BY1 - ln.BY2)
        fwidth = Math.Abs(ln.BX1 - ln.BX2)
        ' A width-1 line with neither arrow forces the fill's LineWidth to 1.
        If lstgrp.Group(CurGrp).Style.Width = 1 AndAlso lstgrp.Group(CurGrp).Style.BeginArrow = 0 AndAlso lstgrp.Group(CurGrp).Style.EndArrow = 0 Then TheFill.LineWidth = 1

        Select Case trType
            Case 0 'up-down
                GraphicsHelpers.ApplyArrowCapPreset(lstgrp.Group(CurGrp).Style.BeginArrow, CapS, lstgrp.Group(CurGrp).Style.Width)
                GraphicsHelpers.ApplyArrowCapPreset(lstgrp.Group(CurGrp).Style.EndArrow, CapE, lstgrp.Group(CurGrp).Style.Width)
                ' The wider of the two caps supplies the cap type that sets the scale applied to
                ' both caps' lengths and widths.
                If CapS.CapWidth >= CapE.CapWidth Then
                    CapTemp = AppHelpers.DeepClone(CapS)
                Else
                    CapTemp = AppHelpers.DeepClone(CapE)
                End If
                CapSWidth = GraphicsHelpers.GetArrowScale(CapTemp.LCType, lstgrp.Group(CurGrp).Style.Width)
                ' Bounds run along X over the line plus both cap lengths, with half a unit of
                ' padding each side. With X1=10, X2=50, CapS length 3, CapE length 2 and scale 2:
                ' X = 10-6-0.5 = 3.5 and Width = 40+10+1 = 51.
                TheFill.Bounds.X = SpecialFunctions.Minimum(ln.X1, ln.X2) - CapS.CapLength * CapSWidth - 0.5
                TheFill.Bounds.Width = Math.Abs(ln.X2 - ln.X1) + (CapS.CapLength + CapE.CapLength) * CapSWidth + 1
                ' With no cap width, the cross-axis band is only as thick as the scale, centred on
                ' the smaller Y.
                If CapTemp.CapWidth = 0 Then
                    TheFill.Bounds.Y = SpecialFunctions.Minimum(ln.Y1, ln.Y2) - (CapSWidth / 2) - 0.5
                    TheFill.Bounds.Height = CapSWidth + 1
                Else
                    TheFill.Bounds.Y = SpecialFunctions.Minimum(ln.Y1, ln.Y2) - (SpecialFunctions.Maximum(CapS.CapWidth, CapE.CapWidth) / 2) * CapSWidth - 0.5
                    TheFill.Bounds.Height = SpecialFunctions.Maximum(CapS.CapWidth, CapE.CapWidth) * CapSWidth + 1
                End If

            Case 5 'down up
                GraphicsHelpers.ApplyArrowCapPreset(lstgrp.Group(CurGrp).Style.BeginArrow, CapS, lstgrp.Group(CurGrp).Style.Width)
                GraphicsHelpers.ApplyArrowCapPreset(lstgrp.Group(CurGrp).Style.EndArrow, CapE, lstgrp.Group(CurGrp).Style.Width)
                If CapS.CapWidth >= CapE.CapWidth Then
                    CapTemp = AppHelpers.DeepClone(CapS)
                Else
                    CapTemp = AppHelpers.DeepClone(CapE)
                End If
                CapSWidth = GraphicsHelpers.GetArrowScale(CapTemp.LCType, lstgrp.Group(CurGrp).Style.Width)
                ' Unlike case 0, the along-line margins come from ComputeCapOffsets. The bounds
                ' use the BX/BY points, and the cross-axis extent is added to the line's own BY
                ' span.
                GraphicsHelpers.ComputeCapOffsets(CapS.CapLength, CapE.CapLength, ArrAdjs, ArrAdje)

                CalcAjs = (SpecialFunctions.Maximum(CapS.CapWidth, CapE.CapWidth) / 2)
                ' A zero or negative half cap width is raised to 1 so the band keeps some
                ' thickness. With scale 3 that gives Y = min BY - 3.5 and Height = BY span + 7.
                If CalcAjs <= 0.0 Then CalcAjs = 1
                TheFill.Bounds.X = SpecialFunctions.Minimum(ln.BX1, ln.BX2) - ArrAdjs * CapSWidth - 0.5
                TheFill.Bounds.Width = Math.Abs(ln.BX2 - ln.BX1) + ArrAdje * CapSWidth + 1.0
                TheFill.Bounds.Y = SpecialFunctions.Minimum(ln.BY1, ln.BY2) - CalcAjs * CapSWidth - 0.5
                TheFill.Bounds.Height = Math.Abs(ln.BY2 - ln.BY1) + CalcAjs * 2.0 * CapSWidth + 1

            Case 1 'right-left
                ' Same layout as case 0 with the axes swapped.
                TheFill.Angle = TheFill.Angle + 90
                GraphicsHelpers.ApplyArrowCapPreset(lstgrp.Group(CurGrp).Style.BeginArrow, CapS, lstgrp.Group(CurGrp).Style.Width)
                GraphicsHelpers.ApplyArrowCapPreset(lstgrp.Group(CurGrp).Style.EndArrow, CapE, lstgrp.Group(CurGrp).Style.Width)
                If CapS.CapWidth >= CapE.CapWidth Then
                    CapTemp = AppHelpers.DeepClone(CapS)
                Else
                    CapTemp = AppHelpers.DeepClone(CapE)
                End If
                CapSWidth = GraphicsHelpers.GetArrowScale(CapTemp.LCType, lstgrp.Group(CurGrp).Style.Width)
                TheFill.Bounds.Y = SpecialFunctions.Minimum(ln.Y1, ln.Y2) - CapS.CapLength * CapSWidth - 0.5
                TheFill.Bounds.Height = Math.Abs(ln.Y2 - ln.Y1) + (CapS.CapLength + CapE.CapLength) * CapSWidth + 1
                If CapTemp.CapWidth = 0 Then
                    TheFill.Bounds.X = SpecialFunctions.Minimum(ln.X1, ln.X2) - (CapSWidth / 2) - 0.5
                    TheFill.Bounds.Width = CapSWidth + 1
                Else
                    TheFill.Bounds.X = SpecialFunctions.Minimum(ln.X1, ln.X2) - (SpecialFunctions.Maximum(CapS.CapWidth, CapE.CapWidth) / 2) * CapSWidth - 0.5
                    TheFill.Bounds.Width = SpecialFunctions.Maximum(CapS.CapWidth, CapE.CapWidth) * CapSWidth + 1
                End If
            Case 3 'left-right
                TheFill.Angle = TheFill.Angle + 90
                GraphicsHelpers.ApplyArrowCapPreset(lstgrp.Group(CurGrp).Style.BeginArrow, CapS, lstgrp.Group(CurGrp).Style.Width)
                GraphicsHelpers.ApplyArrowCapPreset(lstgrp.Group(CurGrp).Style.EndArrow, CapE, lstgrp.Group(CurGrp).Style.Width)
                If CapS.CapWidth >= CapE.CapWidth Then
                    CapTemp = AppHelpers.DeepClone(CapS)
                Else
                    CapTemp = AppHelpers.DeepClone(CapE)
                End If
                CapSWidth = GraphicsHelpers.GetArrowScale(CapTemp.LCType, lstgrp.Group(CurGrp).Style.Width)

                ' The full cap width, floored at 1, is split evenly either side of the BX span.
                ' Along Y, the cap lengths extend the BY span as in case 1.
                CalcAdj = SpecialFunctions.Maximum(CapS.CapWidth, CapE.CapWidth)
                If CalcAdj <= 0.0 Then CalcAdj = 1
                TheFill.Bounds.Y = SpecialFunctions.Minimum(ln.BY1, ln.BY2) - CapS.CapLength * CapSWidth - 0.5
                TheFill.Bounds.Height = Math.Abs(ln.BY2 - ln.BY1) + (CapS.CapLength + CapE.CapLength) * CapSWidth + 1
                TheFill.Bounds.X = SpecialFunctions.Minimum(ln.BX1, ln.BX2) - (CalcAdj / 2) * CapSWidth - 0.5
                TheFill.Bounds.Width = Math.Abs(ln.BX2 - ln.BX1) + CalcAdj * CapSWidth + 1.0
            Case 2
                TheFill.Angle = TheFill.Angle + 45
                GraphicsHelpers.ApplyArrowCapPreset(lstgrp.Group(CurGrp).Style.BeginArrow, CapS, lstgrp.Group(CurGrp).Style.Width)
                GraphicsHelpers.ApplyArrowCapPreset(lstgrp.Group(CurGrp).Style.EndArrow, CapE, lstgrp.Group(CurGrp).Style.Width)
                ' The output arguments come back in the order minx, maxx, maxy, miny, and the
                ' box's top edge is taken from maxy.
                GraphicsHelpers.ComputeArrowBounds _
                        (ln.X1, ln.Y1, ln.X2, ln.Y2, lstgrp.Group(CurGrp).Style.Width, CapS, CapE, minx, maxx, maxy, miny)
                ' A gradient fill with a non-zero GradientType gets the exact box. Every other
                ' fill gets half a unit of padding on each side.
                If TheFill.BrushType = PassFillStyleConstants.pGradient And TheFill.GradientType <> 0 Then
                    TheFill.Bounds.Y = maxy
                    TheFill.Bounds.Height = Math.Abs(maxy - miny)
                    TheFill.Bounds.X = minx
                    TheFill.Bounds.Width = Math.Abs(minx - maxx)
                Else
                    TheFill.Bounds.Y = maxy - 0.5
                    TheFill.Bounds.Height = Math.Abs(miny - maxy) + 1
                    TheFill.Bounds.X = minx - 0.5
                    TheFill.Bounds.Width = Math.Abs(maxx - minx) + 1
                End If

        End Select
        ' Builds bBrush from the adjusted fill and the group's transparency. The pen is made from
        ' it, and the brush is disposed once the caps and dash are set.
        CreateFillBrushWithOpacity(1, TheFill, lstgrp.Group(CurGrp).Transparency, bBrush)


        ' The pen width comes from Style.Width whatever LineWidth the fill holds.
        p = New Pen(bBrush, lstgrp.Group(CurGrp).Style.Width)
        ' Selector 0 applies the begin arrow to the pen and selector 1 the end arrow.
        ApplyLineCap(0, lstgrp.Group(CurGrp).Style.BeginArrow, p)
        ApplyLineCap(1, lstgrp.Group(CurGrp).Style.EndArrow, p)
        ApplyDashPattern(lstgrp.Group(CurGrp).Style.Pattern.PatternChoice, p)
        bBrush.Dispose()
    End Sub
    ''' <summary>
    ''' Draws a one-pixel black horizontal line, with PenChoice as its start cap, into a new bitmap
    ''' two pixels smaller each way than the given size, and hands it out through Image1 for the
    ''' caller to own. Plain runs the line from x=10 to ImageWidth-20. Otherwise it runs from x=3 to
    ''' ImageWidth-10, two pixels higher.
    ''' </summary>
    Public Sub RenderLineBitmap(ByVal PenChoice As Integer, ByVal Plain As Boolean, ByVal ImageWidth As Integer, ByVal ImageHeight As Integer, ByRef Image1 As Image)

        Dim Pen As New Pen(Color.Black)
        Dim Bmp As New Bitmap(ImageWidth - 2, ImageHeight - 2)
        Dim Grap As Graphics = Graphics.FromImage(Bmp)
        Dim wid As Integer
        Dim Cntr As Integer
        Dim midy As Integer
        If Plain = True Then
            wid = ImageWidth - 20
            Cntr = 10
            ' VB's / yields a Double, which is rounded to even on assignment to Integer.
            ' ImageHeight 25 gives 12.5-1 = 11.5, stored as 12.
            midy = ImageHeight / 2 - 1
        Else
            wid = ImageWidth - 10
            Cntr = 3
            midy = ImageHeight / 2 - 3
        End If
        Pen.Width = 1
        ApplyLineCap(0, PenChoice, Pen)
        Grap.SmoothingMode = SmoothingMode.AntiAlias
        Dim AdjSt As Integer
        ' The start x is pushed right by an amount tied to the cap code: 4 to 6 for 33-35 and
        ' 38-40, 1 for 16-25, and 2 for the rest. For example, Plain at width 100 with PenChoice
        ' 34 draws from 15 to 80.
        Select Case PenChoice
            Case 33, 38
                AdjSt = 4
            Case 34, 39
                AdjSt = 5
            Case 35, 40
                AdjSt = 6
            Case 20, 25
                AdjSt = 1
            Case 18, 19, 23, 24
                AdjSt = 1
            Case 16, 17, 21, 22
                AdjSt = 1
            Case Else
                AdjSt = 2
        End Select
        Grap.DrawLine(Pen, AdjSt + Cntr, midy, wid, midy)
        Grap.Dispose()
        Pen.Dispose()
        Image1 = Bmp

    End Sub
    ''' <summary>
    ''' Draws on a fixed 26 by 24 icon with the line at y=11. Pensize moves both ends right but
    ''' leaves the pen one pixel wide, so the length is always 17 minus AdjSt. With Pensize 3 and
    ''' PenChoice 33, the line runs from 7 to 20.
    ''' </summary>
    Public Sub RenderLineIcon(ByVal Pensize As Integer, ByVal PenChoice As Integer, ByRef Image1 As Image)

        Dim Pen As New Pen(Color.Black)
        Dim Bmp As New Bitmap(26, 24)
        Dim Grap As Graphics = Graphics.FromImage(Bmp)

        Pen.Width = 1
        ApplyLineCap(0, PenChoice, Pen)
        Grap.SmoothingMode = SmoothingMode.AntiAlias
        Dim AdjSt As Integer
        ' Same cap offset table as RenderLineBitmap, so a change to one must be made in both.
        Select Case PenChoice
            Case 33, 38
                AdjSt = 4
            Case 34, 39
                AdjSt = 5
            Case 35, 40
                AdjSt = 6
            Case 20, 25
                AdjSt = 1
            Case 18, 19, 23, 24
                AdjSt = 1
            Case 16, 17, 21, 22
                AdjSt = 1
            Case Else
                AdjSt = 2
        End Select
        Grap.DrawLine(Pen, AdjSt + Pensize, 11, 17 + Pensize, 11)
        Grap.Dispose()
        Pen.Dispose()
        Image1 = Bmp

    End Sub
    ''' <summary>
    ''' Themes a SplitButton's DDWT settings. The DropDownButton overload below sets the same
    ''' values, so edits must go into both. Each call assigns new Font objects.
    ''' </summary>
    Public Sub ApplyDropDownTheme(ByRef sb As SplitButton)
        With sb
            .UseVisualStyleBackColor = True
        End With
        With sb
            .DDWT.SeparatorColor = Color.FromArgb(227, 236, 251)
            .DDWT.SeparatorHeight = 1
            .DDWT.LabelBackgroundColor = Color.FromArgb(227, 236, 251)
            .DDWT.ButtonTextColor = Color.DarkBlue
            .DDWT.LabelForeColor = Color.DarkBlue
            .DDWT.LabelFont = New System.Drawing.Font("Arial", 7.6!, FontStyle.Bold)
            .DDWT.ButtonTextFont = New System.Drawing.Font("Arial", 7.6!, FontStyle.Bold)
            .DDWT.CustomButtonHeight = 30
        End With
    End Sub
    ''' <summary>
    ''' Mirror of the SplitButton overload for DropDownButton.
    ''' </summary>
    Public Sub ApplyDropDownTheme(ByRef sb As DropDownButton)
        With sb
            .UseVisualStyleBackColor = True
        End With
        With sb
            .DDWT.SeparatorColor = Color.FromArgb(227, 236, 251)
            .DDWT.SeparatorHeight = 1
            .DDWT.LabelBackgroundColor = Color.FromArgb(227, 236, 251)
            .DDWT.ButtonTextColor = Color.DarkBlue
            .DDWT.LabelForeColor = Color.DarkBlue
            .DDWT.LabelFont = New System.Drawing.Font("Arial", 7.6!, FontStyle.Bold)
            .DDWT.ButtonTextFont = New System.Drawing.Font("Arial", 7.6!, FontStyle.Bold)
            .DDWT.CustomButtonHeight = 30
        End With
    End Sub
End Module
End Namespace
