' DrawSymbol draws one chart marker centred at (Cx, Cy) on the given Graphics, and
' Symbol.Shape.Value picks what is drawn: -3 draws a circle, -15 to -4 draw regular polygons or
' stars, -17 and -16 draw double stars, 0 to 98303 draw a single character, -999 draws a text
' string, and -34 to -18 and -2 draw strokes or a small square. Each drawing branch deep-clones
' Symbol.Fill and sets the clone's Bounds to the box the shape covers. It then asks
' CreateFillBrush for a brush whose alpha comes from FillTransparency, and draws with that brush.
' Outlines use a separate solid brush built from BorderColor and BorderColorTransparency. The
' branches change SmoothingMode on the caller's Graphics, and the text branches also change
' TextRenderingHint; these settings stay in place after the call returns.
Namespace Charting
Partial Module PlotHelpers

    ''' <summary>
    ''' Sizes come from Symbol.Radius, Symbol.PcntSize (read as a percentage when it is positive)
    ''' and AppGlobals.SingleScale. TxG is passed ByRef but is never reassigned; only its drawing
    ''' settings are changed and it is drawn on.
    ''' </summary>
    Public Sub DrawSymbol(ByVal Symbol As Charting2.SymbolStructure, ByVal Cx As Single, ByVal Cy As Single, ByRef TxG As System.Drawing.Graphics)

        ' B first holds the fill brush and is then reassigned to the border brush when a border is
        ' drawn.
        Dim B As Brush
        ' Br is reused: in the polygon branches it first holds a per-shape factor, and later it
        ' holds the shape's diameter.
        Dim Br As Single
        ' Pa is the working copy of Symbol.Fill, so the changes to its bounds, angle and flags
        ' never reach the caller's symbol.
        Dim Pa As Charting2.FillStructure

        Dim Ra As Single
        Dim X As Single, Y As Single
        Dim X1 As Single

        '
        ' define the pen - border color, border transparency,
        ' and define the brush - fill color, brush type, gradient,
        ' fill transparency, brush angle, center flag

        Select Case Symbol.Shape.Value
            ' A value of -1, or any value that matches no Case below, draws nothing.
            Case -1
                ' nothing to draw

                ' ---------------
                ' Shape is oval  ( -3 )
                ' ---------------
            Case -3
                ' The deep clone is needed because Bounds and IsColorBar are overwritten below,
                ' and Symbol.Fill must stay unchanged for later calls.
                Pa = CType(AppHelpers.DeepClone(Symbol.Fill), Charting2.FillStructure)
                Pa.IsColorBar = False   ' flag this as not a color bar 
                Ra = Symbol.Radius
                ' For example, Radius 10 and PcntSize 50 give Ra = 5, a diameter of 10 and a box
                ' from Cx - 5 to Cx + 5. When PcntSize is zero or negative, Ra is SingleScale and
                ' Radius is ignored.
                If Symbol.PcntSize > 0 Then
                    Ra = CSng((Ra * Symbol.PcntSize * 0.01))
                Else
                    Ra = AppGlobals.SingleScale
                End If
                ' A zero or negative radius, for example from Radius 0, is raised to 1 so that the
                ' ellipse and the brush box are never empty.
                If Ra <= 0 Then Ra = 1
                Br = Ra + Ra
                X = Cx - Ra
                Y = Cy - Ra
                ' The brush box is exactly the circle's bounding square, so CreateFillBrush can
                ' fit any gradient to the drawn shape.
                Pa.Bounds.Height = Br
                Pa.Bounds.Width = Br
                Pa.Bounds.X = X
                Pa.Bounds.Y = Y
                ' Fs is passed as the second argument of CreateFillBrush. It is 1 unless the brush
                ' type is 2 and the gradient type is 7, in which case it is 0.
                Dim Fs As Integer = 1
                If Pa.BrushType = 2 Then
                    If Pa.GradientType = 7 Then
                        Fs = 0
                    End If
                End If

                ' CreateFillBrush assigns B through its last argument, and that brush is used by
                ' the FillEllipse call below.
                CreateFillBrush(AxisTextDrawing.TransparencyToAlpha(Symbol.FillTransparency), _
                            Fs, Pa, B)
                TxG.SmoothingMode = Drawing.Drawing2D.SmoothingMode.AntiAlias
                Dim r As New System.Drawing.RectangleF(X, Y, Br, Br)
                TxG.FillEllipse(B, r)
                ' A BorderWidth of zero or less skips the outline. Otherwise the pen is disposed
                ' by Using as soon as the ellipse outline is drawn.
                If Symbol.BorderWidth > 0 Then
                    ' draw an ellipse border if it is requested & > 0 
                    B = New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(AxisTextDrawing.TransparencyToAlpha(Symbol.BorderColorTransparency), Symbol.BorderColor))
                    Using Pen As New Pen(B, Symbol.BorderWidth)
                        TxG.DrawEllipse(Pen, r)
                    End Using
                End If

                ' ----------------
                ' Shape is rectangle, diamond, triangle or star
                ' ----------------
            Case -15 To -4
                ' Cr and Angle are passed to ComputePolygonPoints, Rr scales Symbol.Radius for
                ' each shape, and Fs goes to CreateFillBrush as in the circle branch.
                Dim Fs As Integer = 1
                Dim Angle As Integer
                Dim Cr As Integer  ' # corners

                ' adjust the angle for the orientation for each figure
                Dim Rr As Single

                ' CenterFlag is set to 1 for every polygon shape before the per-shape settings
                ' below are applied.
                Pa = CType(AppHelpers.DeepClone(Symbol.Fill), Charting2.FillStructure)
                Pa.CenterFlag = 1
                Pa.IsColorBar = False   ' flag this as not a color bar 
                Rr = 1
                ' Each shape sets its corner count, a whole-number rotation and a radius
                ' multiplier. When the brush type is 2 and the shape's matching gradient type is
                ' chosen, Fs becomes 0, and some shapes also preset or shift Pa.Angle.
                Select Case Symbol.Shape.Value
                    ' -4 and -5 both use four corners and differ only in rotation (45 and 0) and
                    ' in radius multiplier (1.3 and 1.2).
                    Case -4     ' rectangle 
                        Cr = 4   '    4 corner rectangle 
                        Angle = 45
                        Rr = 1.3
                        Br = 0.013
                        If Pa.BrushType = 2 Then
                            If Pa.GradientType = 2 Then
                                Fs = 0
                            End If
                        End If
                    Case -5    ' same as above
                        Cr = 4
                        Angle = 0
                        Rr = 1.2
                        Br = 0.012
                        If Pa.BrushType = 2 Then
                            ' -5 changes the gradient only when Pa.Angle is still 0, so a gradient
                            ' angle that is already set is kept. -4 does not check the angle.
                            If Pa.GradientType = 2 AndAlso Pa.Angle = 0 Then
                                Pa.Angle = 45
                                Fs = 0
                            End If
                        End If
                    ' The four arrows -6 to -9 use three corners with rotations 90, 180, 270 and
                    ' 0. For gradient type 1 at angle 0, they leave Pa.Angle at 0 or set it to 90,
                    ' 180 or -90 respectively.
                    Case -6     '  up arrow 
                        Cr = 3
                        Angle = 90
                        Rr = 1.3
                        Br = 0.013
                        If Pa.BrushType = 2 Then
                            If Pa.GradientType = 1 AndAlso Pa.Angle = 0 Then
                                Fs = 0  ' default linear gradiant 
                            End If
                        End If
                    Case -7     '  down arrow 
                        Cr = 3
                        Angle = 180
                        Rr = 1.3
                        Br = 0.013
                        If Pa.BrushType = 2 Then
                            If Pa.GradientType = 1 AndAlso Pa.Angle = 0 Then
                                Pa.Angle = 90 ' default linear gradiant 
                                Fs = 0
                            End If
                        End If

                    Case -8     '  left arrow 
                        Cr = 3
                        Angle = 270
                        Rr = 1.3
                        Br = 0.013
                        If Pa.BrushType = 2 Then
                            If Pa.GradientType = 1 AndAlso Pa.Angle = 0 Then
                                Pa.Angle = 180  ' default linear gradiant 
                                Fs = 0
                            End If
                        End If
                    Case -9     '   right arrow 
                        Cr = 3
                        Angle = 0
                        Rr = 1.3
                        Br = 0.013
                        If Pa.BrushType = 2 Then
                            If Pa.GradientType = 1 AndAlso Pa.Angle = 0 Then
                                Pa.Angle = -90 ' default linear gradiant 
                                Fs = 0
                            End If
                        End If
                    ' -10 and -11 both have five points, with rotations 18 and 54, which are 36
                    ' apart. -11 also adds the same 36 to Pa.Angle.
                    Case -10      ' star with 5 points 
                        Cr = 5
                        Angle = 18
                        Br = 0.01
                        Rr = 1.2
                        If Pa.BrushType = 2 Then
                            If Pa.GradientType = 3 AndAlso Pa.Angle = 0 Then
                                Fs = 0
                            End If
                        End If
                    Case -11      ' star with 5 points again 
                        Cr = 5
                        Angle = 54
                        Br = 0.01
                        Rr = 1.2
                        If Pa.BrushType = 2 Then
                            If Pa.GradientType = 3 AndAlso Pa.Angle = 0 Then
                                Pa.Angle += 36
                                Fs = 0
                            End If
                        End If
                    ' -12 (rotation 30) and -13 (rotation 0) form a pair. -12 adds its 30 to the
                    ' gradient angle, while -13 leaves the gradient angle as it is.
                    Case -12      ' star with 6 points 
                        Cr = 6
                        Angle = 30
                        Br = 0.011
                        Rr = 1.1
                        If Pa.BrushType = 2 Then
                            If Pa.GradientType = 4 AndAlso Pa.Angle = 0 Then
                                Pa.Angle += 30
                                Fs = 0
                            End If
                        End If
                    Case -13      ' star with 6 points 
                        Cr = 6
                        Angle = 0
                        Br = 0.011
                        Rr = 1.1
                        Pa.CenterFlag = 1
                        If Pa.BrushType = 2 Then
                            If Pa.GradientType = 4 AndAlso Pa.Angle = 0 Then
                                Fs = 0
                            End If
                        End If
                    ' -14 (rotation 0) and -15 (rotation 23) form the eight-point pair. -15 adds
                    ' 23 to the gradient angle, while -14 leaves it as it is.
                    Case -14      ' star with 8 points 
                        Cr = 8
                        Angle = 0
                        Br = 0.01
                        Rr = 1.05
                        Pa.CenterFlag = 1
                        If Pa.BrushType = 2 Then
                            If Pa.GradientType = 6 AndAlso Pa.Angle = 0 Then
                                Fs = 0
                            End If
                        End If
                    Case -15      ' star with 8 points 
                        Cr = 8
                        Angle = 23
                        Br = 0.01
                        Rr = 1.05
                        If Pa.BrushType = 2 Then
                            If Pa.GradientType = 6 AndAlso Pa.Angle = 0 Then
                                Pa.Angle += 23
                                Fs = 0
                            End If
                        End If
                End Select   ' end of symbol shape select 

                ' fill the polygon shape with background color
                Ra = Symbol.Radius * Rr
                ' Example for -4 with Radius 10 and PcntSize 100: Ra = 10 * 1.3 = 13, then 13 *
                ' 100 * 0.01 = 13, so Br = 26 and the box runs from Cx - 13 to Cx + 13. When
                ' PcntSize is zero or negative, the multiplier Rr has no effect.
                If Symbol.PcntSize > 0 Then
                    Ra = CSng((Ra * Symbol.PcntSize * 0.01))
                Else
                    Ra = AppGlobals.SingleScale
                End If
                If Ra <= 0 Then Ra = 1
                ' From here on Br holds the diameter, and the per-shape value set above is no
                ' longer read in this branch.
                Br = Ra + Ra
                X = Cx - Ra
                Y = Cy - Ra
                Pa.Bounds.Height = Br
                Pa.Bounds.Width = Br
                Pa.Bounds.X = X
                Pa.Bounds.Y = Y
                ' The brush is created after Pa.Bounds is set, so it covers the box around the
                ' polygon's radius Ra.
                CreateFillBrush(AxisTextDrawing.TransparencyToAlpha(Symbol.FillTransparency), _
                            Fs, Pa, B)
                TxG.SmoothingMode = Drawing.Drawing2D.SmoothingMode.AntiAlias

                ' adjust the shape 
                Dim Coord() As System.Drawing.PointF
                ' ComputePolygonPoints fills Coord from the corner count, rotation, radius and
                ' centre. The same array is then used for both the fill and the outline, so the
                ' two match exactly.
                ComputePolygonPoints(Cr, Angle, Ra, Cx, Cy, Coord)
                TxG.FillPolygon(B, Coord)
                ' outline border color and width
                If Symbol.BorderWidth > 0 Then
                    B = New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(AxisTextDrawing.TransparencyToAlpha(Symbol.BorderColorTransparency), Symbol.BorderColor))
                    Using Pen As New Pen(B, Symbol.BorderWidth)
                        TxG.DrawPolygon(Pen, Coord)
                    End Using
                End If
                B.Dispose()
                ' ----------------
                ' Shape is a double star
                ' ----------------
            Case -17, -16
                ' A double star is one polygon made of two point sets at different radii and
                ' rotations. The points are taken alternately from each set, so the outline
                ' zigzags between the outer and inner radius.
                Dim Fs As Integer = 1
                Dim Angle1 As Integer   ' second angle to draw line 
                Dim Angle As Integer
                Dim Cr As Integer  ' # corners

                ' adjust the angle for the orientation for each figure
                Dim Rr As Single
                Dim Rr1 As Single
                Dim X_Coord() As System.Drawing.PointF

                ' convert range point parameters to local point array to draw figure - polygon symbols 

                Pa = CType(AppHelpers.DeepClone(Symbol.Fill), Charting2.FillStructure)
                Pa.IsColorBar = False   ' flag this as not a color bar 

                ' Rr scales the outer radius. Rr1 starts as a shape constant and, when PcntSize is
                ' positive, becomes the inner radius below.
                Rr = 1.1
                ' -16 uses 4 points with rotations 0 and 45. -17 uses 5 points with rotations 18
                ' and 54. Both clear Fs only for brush type 2 with gradient type 7.
                If Symbol.Shape.Value = -16 Then
                    Cr = 4   '    4 polygon figure points 
                    Angle = 0
                    Angle1 = 45
                    Br = 0.011 ' small change in radius
                    Rr1 = 2.4   ' change in radius for 2nd figure
                    If Pa.BrushType = 2 Then
                        If Pa.GradientType = 7 Then
                            Fs = 0
                        End If
                    End If

                ElseIf Symbol.Shape.Value = -17 Then
                    Cr = 5   '    5 polygon figure points 
                    Angle = 18
                    Angle1 = 54
                    Br = 0.012 ' small change in radius
                    Rr1 = 2.0   ' change in radius for 2nd figure
                    If Pa.BrushType = 2 Then
                        If Pa.GradientType = 7 Then
                            Fs = 0
                        End If
                    End If
                End If

                Ra = Symbol.Radius * Rr
                If Symbol.PcntSize > 0 Then
                    ' Here Br still holds the shape's small scale factor from above, and it is
                    ' read before Br is reused as the diameter below, so these two lines must stay
                    ' ahead of that. Example for -16 with Radius 10 and PcntSize 100: Ra = 10 *
                    ' 1.1 * 100 * 0.011 = 12.1 and the inner radius Rr1 = 2.4 * 10 / 5 * 100 *
                    ' 0.011 = 5.28. When PcntSize is not positive Rr1 stays at 2.4 or 2.0 unscaled.
                    Ra = Ra * Symbol.PcntSize * Br
                    Rr1 = CSng((Rr1 * Symbol.Radius / AppGlobals.SingleScale * Symbol.PcntSize * Br))
                Else
                    Ra = AppGlobals.SingleScale
                End If

                ' Only the outer radius is kept at 1 or more. Rr1 is used exactly as computed.
                If Ra <= 0 Then Ra = 1

                ' Br now becomes the outer diameter, so the brush box covers the outer points.
                Br = Ra + Ra
                X = Cx - Ra
                Y = Cy - Ra
                Pa.Bounds.Height = Br
                Pa.Bounds.Width = Br
                Pa.Bounds.X = X
                Pa.Bounds.Y = Y
                CreateFillBrush(AxisTextDrawing.TransparencyToAlpha(Symbol.FillTransparency), _
                            Fs, Pa, B)
                TxG.SmoothingMode = Drawing.Drawing2D.SmoothingMode.AntiAlias


                ' fill the polygon shape with background color
                ' calculate the first star with angle .. 
                ' adjust the shape 
                ComputePolygonPoints(Cr, Angle, Ra, Cx, Cy, X_Coord)

                ' calculate the second star with angle1 ... 
                Dim coord1() As System.Drawing.PointF
                ' The inner point set uses the same centre and corner count but rotation Angle1
                ' and radius Rr1.
                ComputePolygonPoints(Cr, Angle1, Rr1, Cx, Cy, coord1)

                ' combine two array of points to one array for the both figure - draw one after another 
                Dim Coord() As System.Drawing.PointF
                ' Both point arrays must hold at least Cr entries, because they are indexed up to
                ' 3 for -16 and up to 4 for -17. With the -16 example from above, the 8 points
                ' alternate between 12.1 and 5.28 from the centre.
                If Symbol.Shape.Value = -16 Then
                    ReDim Coord(7)
                    Coord(0) = X_Coord(0)
                    Coord(1) = coord1(0)
                    Coord(2) = X_Coord(1)
                    Coord(3) = coord1(1)
                    Coord(4) = X_Coord(2)
                    Coord(5) = coord1(2)
                    Coord(6) = X_Coord(3)
                    Coord(7) = coord1(3)

                ElseIf Symbol.Shape.Value = -17 Then
                    ReDim Coord(9)
                    Coord(0) = X_Coord(0)
                    Coord(1) = coord1(0)
                    Coord(2) = X_Coord(1)
                    Coord(3) = coord1(1)
                    Coord(4) = X_Coord(2)
                    Coord(5) = coord1(2)
                    Coord(6) = X_Coord(3)
                    Coord(7) = coord1(3)
                    Coord(8) = X_Coord(4)
                    Coord(9) = coord1(4)
                End If

                ' The fill and the optional outline both use the combined array, so the outline
                ' follows the zigzag and not the two separate polygons.
                TxG.FillPolygon(B, Coord)
                If Symbol.BorderWidth > 0 Then
                    B = New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(AxisTextDrawing.TransparencyToAlpha(Symbol.BorderColorTransparency), Symbol.BorderColor))
                    Using Pen As New Pen(B, Symbol.BorderWidth)
                        TxG.DrawPolygon(Pen, Coord)
                    End Using
                End If

                B.Dispose()

                ' ----------------
                ' Shape is a letter with text rendering
                ' ----------------
            Case 0 To 98303
                ' In this branch the shape value is a character code drawn with
                ' Symbol.Shape.FontName.
                Dim D As Decimal
                Dim F As Font, Dia As Single
                Dim Pb As Brush

                ' D is the font size. When Radius equals SingleScale, D is 9. Radius 0 gives D =
                ' 0, which is then raised to 9.
                D = CType(9.0!, Decimal) * Symbol.Radius / AppGlobals.SingleScale

                If D = 0 Then D = 9
                ' Example: Radius 10 and PcntSize 50 give Dia = 10 * 50 * 0.024 = 12 and halve D.
                ' When PcntSize is zero or negative, Dia = 2 * Radius and D is unscaled.
                If Symbol.PcntSize > 0 Then
                    Dia = CSng((Symbol.Radius * Symbol.PcntSize * 0.024))
                    D = D * (Symbol.PcntSize * 0.01)
                Else
                    Dia = Symbol.Radius * 2
                End If

                Pa = CType(AppHelpers.DeepClone(Symbol.Fill), Charting2.FillStructure)
                Pa.IsColorBar = False   ' flag this as not a color bar 

                If Dia <= 0 Then Dia = 1
                Pa.Bounds.Height = Dia
                Pa.Bounds.Width = Dia
                ' The brush box is offset by 0.6 * Dia instead of half of it. For Dia 12 the box
                ' runs from Cx - 7.2 to Cx + 4.8. Fs is always 1 for text.
                Pa.Bounds.X = CType(Cx - (Dia * 0.6), Single)
                Pa.Bounds.Y = CType(Cy - (Dia * 0.6), Single)
                CreateFillBrush(AxisTextDrawing.TransparencyToAlpha(Symbol.FillTransparency), _
                            1, Pa, Pb)
                TxG.SmoothingMode = Drawing.Drawing2D.SmoothingMode.AntiAlias
                TxG.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
                ' The font is tried three ways: the named font as Regular, then as Italic, then
                ' the font named by StringTable5.GetResourceId(28276) as Regular. Only the first
                ' two attempts have their exceptions caught.
                Try
                    F = New System.Drawing.Font(Symbol.Shape.FontName, System.Convert.ToSingle(D), System.Drawing.FontStyle.Regular)
                Catch ex As System.Exception
                    Try
                        F = New System.Drawing.Font(Symbol.Shape.FontName, System.Convert.ToSingle(D), System.Drawing.FontStyle.Italic)
                    Catch ex2 As Exception
                        F = New System.Drawing.Font(StringTable5.GetResourceId(28276), System.Convert.ToSingle(D), System.Drawing.FontStyle.Regular)
                    End Try
                End Try

                ' ChrW receives the result of NormalizeWordValue rather than the raw shape value,
                ' which can be as high as 98303. The string is placed using Cx and Cy as its
                ' position.
                DrawCenteredString(TxG, Pb, F, ChrW(NormalizeWordValue(Symbol.Shape.Value)), Cx, Cy)
                ' The font and the brush are created for each call, so both are disposed once the
                ' character is drawn.
                F.Dispose()
                Pb.Dispose()
                '  ---------------
                ' Shape is text 
                ' ---------------
            Case -999
                ' Empty text draws nothing, and no brush or font is created in that case.
                If Symbol.Shape.Text.Length > 0 Then
                    Dim D As Decimal
                    Dim F As Font, Dia As Single
                    Dim Pb As Brush
                    ' Font size and brush box follow the same rules as the character branch. For
                    ' example, Radius 10 with Radius equal to SingleScale and PcntSize 200 gives D
                    ' = 18 and Dia = 48.
                    D = CType(9.0!, Decimal) * Symbol.Radius / AppGlobals.SingleScale

                    If D = 0 Then D = 9
                    Pa = CType(AppHelpers.DeepClone(Symbol.Fill), Charting2.FillStructure)
                    ' ------------
                    If Symbol.PcntSize > 0 Then
                        Dia = (CType(Symbol.Radius * Symbol.PcntSize * 0.024, Single))
                        D = D * Symbol.PcntSize * 0.01
                    Else
                        Dia = Symbol.Radius * 2
                    End If

                    If Dia <= 0 Then Dia = 1
                    Pa.IsColorBar = False   ' flag this as not a color bar 
                    Pa.Bounds.Height = CType(Dia, Single)
                    Pa.Bounds.Width = CType(Dia, Single)
                    Pa.Bounds.X = CType(Cx - (CType(Dia, Single) * 0.6), Single)
                    Pa.Bounds.Y = CType(Cy - (CType(Dia, Single) * 0.6), Single)

                    CreateFillBrush(AxisTextDrawing.TransparencyToAlpha(Symbol.FillTransparency), _
                                1, Pa, Pb)
                    ' text 

                    TxG.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
                    TxG.SmoothingMode = Drawing.Drawing2D.SmoothingMode.AntiAlias
                    ' This is the same three-step font fallback as the character branch: Regular,
                    ' then Italic, then the font named by the string table entry.
                    Try
                        F = New System.Drawing.Font(Symbol.Shape.FontName, System.Convert.ToSingle(D), System.Drawing.FontStyle.Regular)
                    Catch ex As System.Exception
                        Try
                            F = New System.Drawing.Font(Symbol.Shape.FontName, System.Convert.ToSingle(D), System.Drawing.FontStyle.Italic)
                        Catch ex2 As Exception
                            F = New System.Drawing.Font(StringTable5.GetResourceId(28276), System.Convert.ToSingle(D), System.Drawing.FontStyle.Regular)
                        End Try
                    End Try
                    ' The whole Shape.Text string is drawn using Cx and Cy as its position, with
                    ' the fill brush Pb.
                    DrawCenteredString(TxG, Pb, F, Symbol.Shape.Text, Cx, Cy)
                    F.Dispose()
                    Pb.Dispose()
                End If
                '
                ' ---------------
                ' Shape is a line, crosshair or filled square symbol
                ' ---------------
            Case -34 To -18, -2
                ' This branch draws with pen Pn1, whose brush B2 comes from the symbol's fill.
                ' BorderWidth and BorderColor are not read here.
                Dim B2 As Brush
                Dim Ra1 As Single
                Dim Pa1 As Charting2.FillStructure
                Dim Sm As Drawing2D.SmoothingMode
                Dim Pn1 As Pen


                '  ------------------
                Pa1 = CType(AppHelpers.DeepClone(Symbol.Fill), Charting2.FillStructure)

                Pa1.IsColorBar = False   ' flag this as not a color bar 
                If Symbol.PcntSize > 0 Then
                    ' Ra is the side of the square brush box, Ra1 half the length of each stroke
                    ' and X1 the pen width. Example: Radius 10 and PcntSize 100 give a 30 wide
                    ' box, strokes reaching 12 from the centre and a 4 wide pen.
                    Ra = CSng((Symbol.Radius * Symbol.PcntSize * 0.03))
                    Ra1 = CSng((Ra * 0.4))
                    X1 = CSng((Symbol.Radius / AppGlobals.SingleScale * Symbol.PcntSize * 0.02))
                Else
                    ' When PcntSize is zero or negative, the pen width is 2, the stroke
                    ' half-length is SingleScale, and the brush box side is 4 * Radius.
                    X1 = 2
                    Ra1 = AppGlobals.SingleScale
                    Ra = Symbol.Radius * 4
                End If
                ' set the square size
                If Ra <= 0 Then Ra = 1

                ' The square brush box is centred on the symbol. For example, a side of 30 runs
                ' from Cx - 15 to Cx + 15.
                Pa1.Bounds.Height = Ra
                Pa1.Bounds.Width = Ra
                Pa1.Bounds.X = CType(Cx - (Ra / 2), Single)
                Pa1.Bounds.Y = CType(Cy - (Ra / 2), Single)
                TxG.SmoothingMode = Drawing.Drawing2D.SmoothingMode.AntiAlias
                CreateFillBrush(AxisTextDrawing.TransparencyToAlpha(Symbol.FillTransparency), _
                            1, Pa1, B2)
                ' The pen takes its width from X1 as it stands here. Changes that case -2 makes to
                ' X1 later affect only the square, not this pen.
                Pn1 = New System.Drawing.Pen(B2, X1)
                TxG.SmoothingMode = Drawing.Drawing2D.SmoothingMode.AntiAlias
                Select Case Symbol.Shape.Value
                    Case -2  ' filled square
                        ' Anti-aliasing is off while the square is filled and the previous mode is
                        ' put back afterwards, so a small square gets no blended edges. Example:
                        ' Radius 5 and PcntSize 100 give a 1 by 1 square from Cx - 0.5 to Cx + 0.5.
                        Sm = TxG.SmoothingMode
                        TxG.SmoothingMode = Drawing.Drawing2D.SmoothingMode.None
                        ' For a positive PcntSize, the square's side becomes X1 and its top-left
                        ' corner is at Cx - Ra1, Cy - Ra1. Otherwise the side stays 2 and the
                        ' corner offset stays SingleScale.
                        If Symbol.PcntSize > 0 Then
                            X1 = CSng(Symbol.Radius / AppGlobals.SingleScale * Symbol.PcntSize * 0.01)
                            Ra1 = CSng((X1 / 2))
                        End If
                        TxG.FillRectangle(B2, Cx - Ra1, Cy - Ra1, X1, X1)
                        TxG.SmoothingMode = CType(Sm, Drawing2D.SmoothingMode)
                    ' -18 is a horizontal stroke and -19 a vertical one, each of length 2 * Ra1
                    ' through the centre.
                    Case -18
                        Dim Cr As New System.Drawing.PointF((Cx - Ra1), Cy)
                        Dim Cr1 As New System.Drawing.PointF((Cx + Ra1), Cy)
                        TxG.DrawLine(Pn1, Cr, Cr1)
                    Case -19
                        Dim C As System.Drawing.PointF = New System.Drawing.PointF(Cx, (Cy - Ra1))
                        Dim C1 As System.Drawing.PointF = New System.Drawing.PointF(Cx, (Cy + Ra1))
                        TxG.DrawLine(Pn1, C, C1)
                    Case -20
                        ' Dividing by 1.4142 keeps a diagonal stroke as long as a straight one.
                        ' For example, Ra1 = 12 gives offsets of about 8.49 in both x and y, so
                        ' each end is still 12 from the centre. -20 runs from lower left to upper
                        ' right, with y growing downward.
                        Ra1 = CType((Ra1 / 1.4142), Single)
                        Dim C As New System.Drawing.PointF((Cx - Ra1), (Cy + Ra1))
                        Dim C1 As New System.Drawing.PointF((Cx + Ra1), (Cy - Ra1))
                        TxG.DrawLine(Pn1, C, C1)
                    Case -21
                        Ra1 = CType((Ra1 / 1.4142), Single)
                        ' -21 is the opposite diagonal, running from upper left to lower right.
                        Dim C As New System.Drawing.PointF((Cx - Ra1), (Cy - Ra1))
                        Dim C1 As New System.Drawing.PointF((Cx + Ra1), (Cy + Ra1))
                        TxG.DrawLine(Pn1, C, C1)
                    Case -22
                        ' -22 draws three strokes meeting at the centre: one straight up, and two
                        ' to the lower corners. The two lower strokes use the full Ra1 in both x
                        ' and y.
                        Dim C As New System.Drawing.PointF(Cx, (Cy - Ra1))
                        Dim C1 As New System.Drawing.PointF(Cx, Cy)
                        TxG.DrawLine(Pn1, C, C1)
                        C = New System.Drawing.PointF((Cx - Ra1), (Cy + Ra1))
                        C1 = New System.Drawing.PointF(Cx, Cy)
                        TxG.DrawLine(Pn1, C, C1)
                        C = New System.Drawing.PointF(Cx, Cy)
                        C1 = New System.Drawing.PointF((Cx + Ra1), (Cy + Ra1))
                        TxG.DrawLine(Pn1, C, C1)
                    Case -23
                        ' -23 draws a plus sign from the horizontal and vertical strokes.
                        Dim Cr As New System.Drawing.PointF((Cx - Ra1), Cy)
                        Dim Cr1 As New System.Drawing.PointF((Cx + Ra1), Cy)
                        TxG.DrawLine(Pn1, Cr, Cr1)
                        Cr = New System.Drawing.PointF(Cx, (Cy - Ra1))
                        Cr1 = New System.Drawing.PointF(Cx, (Cy + Ra1))
                        TxG.DrawLine(Pn1, Cr, Cr1)
                    Case -24
                        ' -24 draws a cross from both diagonals, each shortened by the same 1.4142
                        ' factor.
                        Ra1 = CType((Ra1 / 1.4142), Single)
                        Dim C As New System.Drawing.PointF((Cx - Ra1), (Cy + Ra1))
                        Dim C1 As New System.Drawing.PointF((Cx + Ra1), (Cy - Ra1))
                        TxG.DrawLine(Pn1, C, C1)
                        C = New System.Drawing.PointF((Cx - Ra1), (Cy - Ra1))
                        C1 = New System.Drawing.PointF((Cx + Ra1), (Cy + Ra1))
                        TxG.DrawLine(Pn1, C, C1)
                    Case -25
                        ' -25 draws both straight strokes and both diagonals. The vertical end
                        ' points are computed before Ra1 is reduced, so the reduction must stay
                        ' after them for the vertical stroke to keep its full length.
                        Dim C As New System.Drawing.PointF((Cx - Ra1), Cy)
                        Dim C1 As New System.Drawing.PointF((Cx + Ra1), Cy)
                        TxG.DrawLine(Pn1, C, C1)
                        C = New System.Drawing.PointF(Cx, (Cy - Ra1))
                        C1 = New System.Drawing.PointF(Cx, (Cy + Ra1))
                        Ra1 = CType((Ra1 / 1.4142), Single)
                        TxG.DrawLine(Pn1, C, C1)
                        C = New System.Drawing.PointF((Cx - Ra1), (Cy + Ra1))
                        C1 = New System.Drawing.PointF((Cx + Ra1), (Cy - Ra1))
                        TxG.DrawLine(Pn1, C, C1)
                        C = New System.Drawing.PointF((Cx - Ra1), (Cy - Ra1))
                        C1 = New System.Drawing.PointF((Cx + Ra1), (Cy + Ra1))
                        TxG.DrawLine(Pn1, C, C1)
                    Case -26
                        Dim C As New System.Drawing.PointF((Cx - Ra1), Cy)
                        Dim C1 As New System.Drawing.PointF((Cx + Ra1), Cy)
                        ' -26 to -34 are single strokes drawn after ApplyLineCap adjusts Pn1. Each
                        ' pair (-26/-27, -28/-29, -30/-31, -32/-33) shares the same line and
                        ' differs only in the first ApplyLineCap argument. -34 is the only case
                        ' that passes 38.
                        Call ApplyLineCap(0, 18, Pn1)
                        TxG.DrawLine(Pn1, C, C1)
                    Case -27
                        Dim C As New System.Drawing.PointF((Cx - Ra1), Cy)
                        Dim C1 As New System.Drawing.PointF((Cx + Ra1), Cy)
                        Call ApplyLineCap(1, 18, Pn1)
                        TxG.DrawLine(Pn1, C, C1)
                    Case -28
                        Dim C As New System.Drawing.PointF(Cx, (Cy - Ra1))
                        Dim C1 As New System.Drawing.PointF(Cx, (Cy + Ra1))
                        Call ApplyLineCap(0, 18, Pn1)
                        TxG.DrawLine(Pn1, C, C1)
                    Case -29
                        Dim C As New System.Drawing.PointF(Cx, (Cy - Ra1))
                        Dim C1 As New System.Drawing.PointF(Cx, (Cy + Ra1))
                        Call ApplyLineCap(1, 18, Pn1)
                        TxG.DrawLine(Pn1, C, C1)
                    Case -30
                        Ra1 = CType((Ra1 / 1.4142), Single)
                        Dim C As New System.Drawing.PointF((Cx - Ra1), (Cy + Ra1))
                        Dim C1 As New System.Drawing.PointF((Cx + Ra1), (Cy - Ra1))
                        Call ApplyLineCap(0, 18, Pn1)
                        TxG.DrawLine(Pn1, C, C1)
                    Case -31
                        Ra1 = CType((Ra1 / 1.4142), Single)
                        Dim C As New System.Drawing.PointF((Cx - Ra1), (Cy + Ra1))
                        Dim C1 As New System.Drawing.PointF((Cx + Ra1), (Cy - Ra1))
                        Call ApplyLineCap(1, 18, Pn1)
                        TxG.DrawLine(Pn1, C, C1)
                    Case -32
                        Ra1 = CType((Ra1 / 1.4142), Single)
                        Dim C As New System.Drawing.PointF((Cx - Ra1), (Cy - Ra1))
                        Dim C1 As New System.Drawing.PointF((Cx + Ra1), (Cy + Ra1))
                        Call ApplyLineCap(0, 18, Pn1)
                        TxG.DrawLine(Pn1, C, C1)
                    Case -33
                        Ra1 = CType((Ra1 / 1.4142), Single)
                        Dim C As New System.Drawing.PointF((Cx - Ra1), (Cy - Ra1))
                        Dim C1 As New System.Drawing.PointF((Cx + Ra1), (Cy + Ra1))
                        Call ApplyLineCap(1, 18, Pn1)
                        TxG.DrawLine(Pn1, C, C1)
                    Case -34
                        Dim C As New System.Drawing.PointF((Cx - Ra1), Cy)
                        Dim C1 As New System.Drawing.PointF((Cx + Ra1), Cy)
                        Call ApplyLineCap(0, 38, Pn1)
                        TxG.DrawLine(Pn1, C, C1)
                End Select
                ' Brush and pen are disposed after every shape in this branch, including the
                ' filled square, which uses B2 but not Pn1.
                B2.Dispose()
                Pn1.Dispose()
        End Select

    End Sub

End Module
End Namespace
