' Geometry and drawing helpers for the charting code: degree-based trigonometry, clamping,
' point-in-shape and polygon-area tests, small clip regions, metafile setup and gradient presets.
' The largest part builds pens for lines that carry arrow caps. CreateArrowPen and
' CreateSymbolArrowPen resolve a line group's fill, transparency, style and width, fetch cap
' dimensions from ApplyArrowCapPreset, and size the fill's Bounds to cover the line plus its caps.
' They then hand the fill to PlotHelpers.CreateFillBrush. For diagonal lines, ComputeArrowBounds
' uses ComputeTangentPoints and ProportionIntervals.SolveQuadratic to find the corners of the
' stroked line. A SolveQuadratic root equal to Single.NegativeInfinity is read as "no real
' solution".
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging

Namespace Charting
Module GraphicsHelpers
    ''' <summary>
    ''' Cap dimensions for one line end, filled only through SetCapValues. Instances are passed
    ''' through AppHelpers.DeepClone in the pen builders.
    ''' </summary>
    <Serializable>
    Public Structure PenCapAdjStructure
        ''' <summary>
        ''' Cap width in pen-width units. Multiplied by GetArrowScale's result to give the
        ''' cross-line room the fill bounds must cover.
        ''' </summary>
        Dim CapWidth As Single
        ''' <summary>
        ''' Cap length in pen-width units. Scaled the same way to give the room added beyond each
        ''' end of the line.
        ''' </summary>
        Dim CapLength As Single
        ''' <summary>
        ''' Cap kind (0 to 3 in the presets). GetArrowScale uses it to pick the minimum scale: 1 for
        ''' kinds 0 and 1, 2 for kinds 2 and 3.
        ''' </summary>
        Dim LCType As Integer
        ''' <summary>
        ''' Factor on the stroke width giving how far ComputeArrowBounds pushes this end outward
        ''' along the line.
        ''' </summary>
        Dim ExtraLength As Single
        ''' <summary>
        ''' Factor on the pen width giving the stroke width ComputeArrowBounds uses. Zero or less
        ''' means the plain pen width.
        ''' </summary>
        Dim ExtraWidth As Single
    End Structure

    ''' <summary>
    ''' Converts degrees to radians with AppGlobals.PiValue before Math.Cos, so 90 gives a value
    ''' near 0 and 180 gives -1.
    ''' </summary>
    Public Function CosDegrees(ByVal angle As Double) As Double
        Dim result As Double = Math.Cos(angle / 180 * AppGlobals.PiValue)
        Return result
    End Function
    Public Function CosDegrees(ByVal angle As Single) As Double
        Dim result As Double = Math.Cos(angle / 180.0 * AppGlobals.PiValue)
        Return result
    End Function

    ''' <summary>
    ''' VB's / operator divides in floating point even for Integer operands, so 45 / 180 is 0.25
    ''' rather than 0. The Integer overloads therefore match the Double ones.
    ''' </summary>
    Public Function CosDegrees(ByVal angle As Integer) As Double
        Dim result As Double = Math.Cos(angle / 180 * AppGlobals.PiValue)
        Return result
    End Function
    ''' <summary>
    ''' Sine counterpart of CosDegrees, with the same degree-to-radian conversion: 30 gives 0.5 and
    ''' 90 gives 1.
    ''' </summary>
    Public Function SinDegrees(ByVal angle As Double) As Double
        Dim result As Double = Math.Sin(angle / 180 * AppGlobals.PiValue)
        Return result
    End Function
    Public Function SinDegrees(ByVal angle As Single) As Double
        Dim result As Double = Math.Sin(angle / 180.0 * AppGlobals.PiValue)
        Return result
    End Function
    Public Function SinDegrees(ByVal angle As Integer) As Double
        Dim result As Double = Math.Sin(angle / 180 * AppGlobals.PiValue)
        Return result
    End Function
    ''' <summary>
    ''' Builds a small clip Region from a fixed polygon: shape 0 is a three-point outline, shape 1 a
    ''' six-point one. Any other value falls out of the Select and returns Nothing, so callers must
    ''' check before using the region.
    ''' </summary>
    Public Function CreatePolygonRegion(ByVal shape As Integer) As Region

        Dim MyPath As GraphicsPath
        Dim PolyPoints() As Point
        Dim Pnts() As Point
        Select Case shape
            Case 0
                ReDim Pnts(2)
                Pnts(0) = New Point(2, 26)
                Pnts(1) = New Point(9, 3)
                Pnts(2) = New Point(16, 26)
                PolyPoints = Pnts
                MyPath = New GraphicsPath(FillMode.Alternate)
                MyPath.AddPolygon(PolyPoints)
                Dim ShapeRegion As New Region(MyPath)
                ' The Region is built from the path's outline at construction, so the path can be
                ' released before the region is returned.
                MyPath.Dispose()
                Return ShapeRegion
            Case 1
                ReDim Pnts(5)
                Pnts(0) = New Point(4, 26)
                Pnts(1) = New Point(4, 12)
                Pnts(2) = New Point(8, 4)
                Pnts(3) = New Point(8, 3)
                Pnts(4) = New Point(13, 13)
                Pnts(5) = New Point(13, 26)
                PolyPoints = Pnts
                MyPath = New GraphicsPath(FillMode.Alternate)
                MyPath.AddPolygon(PolyPoints)
                Dim ShapeRegion As New Region(MyPath)
                MyPath.Dispose()
                Return ShapeRegion


        End Select
    End Function
    ''' <summary>
    ''' Makes a new metafile file whose reference device is the PassFrm form's screen context,
    ''' framed as a frameSize by frameSize pixel square. Both the Metafile and the Graphics drawing
    ''' into it are handed back to the caller and are not disposed here.
    ''' </summary>
    Public Sub CreateMetafile(ByRef fileName As String, ByRef metafileGraphics As Graphics, ByRef outMetafile As Metafile, ByVal frameSize As Integer)
        Dim FormGraphics As Graphics = My.Forms.PassFrm.CreateGraphics

        Dim Hdc As IntPtr = FormGraphics.GetHdc
        Dim Frame As New RectangleF(0.0F, 0.0F, frameSize, frameSize)

        ' The HDC only supplies the reference device for resolution. It is released right after
        ' the Metafile exists, before Graphics.FromImage, because GetHdc locks FormGraphics until
        ' ReleaseHdc is called.
        outMetafile = New Metafile(fileName, Hdc, Frame, MetafileFrameUnit.Pixel)
        FormGraphics.ReleaseHdc(Hdc)
        metafileGraphics = Graphics.FromImage(outMetafile)
        FormGraphics.Dispose()

    End Sub

    ''' <summary>
    ''' Gradient with two stops. Color and Position are sized N + 1 and filled from index 1, so slot
    ''' 0 stays empty and readers must loop from 1 to N.
    ''' </summary>
    Public Function CreateGradient(ByVal position1 As Integer, ByVal position2 As Integer, ByVal color1 As System.Drawing.Color, ByVal color2 As System.Drawing.Color) As GradientStructure
        CreateGradient.N = 2
        ReDim CreateGradient.Color(CreateGradient.N)
        ReDim CreateGradient.Position(CreateGradient.N)
        CreateGradient.Position(1) = position1
        CreateGradient.Position(2) = position2
        CreateGradient.Color(1) = color1
        CreateGradient.Color(2) = color2
    End Function
    ''' <summary>
    ''' Three-stop form of CreateGradient, using the same 1-based layout: N is 3, and slots 1 to 3
    ''' hold the stops.
    ''' </summary>
    Public Function CreateGradient(ByVal position1 As Integer, ByVal position2 As Integer, ByVal position3 As Integer, ByVal color1 As System.Drawing.Color, ByVal color2 As System.Drawing.Color, ByVal color3 As System.Drawing.Color) As GradientStructure
        CreateGradient.N = 3
        ReDim CreateGradient.Color(CreateGradient.N)
        ReDim CreateGradient.Position(CreateGradient.N)
        CreateGradient.Position(1) = position1
        CreateGradient.Position(2) = position2
        CreateGradient.Position(3) = position3
        CreateGradient.Color(1) = color1
        CreateGradient.Color(2) = color2
        CreateGradient.Color(3) = color3
    End Function

    ''' <summary>
    ''' Four-stop form, filling slots 1 to 4. Positions are stored as given, with no sorting or
    ''' range check.
    ''' </summary>
    Public Function CreateGradient(ByVal position1 As Integer, ByVal position2 As Integer, ByVal position3 As Integer, ByVal position4 As Integer, ByVal color1 As System.Drawing.Color, ByVal color2 As System.Drawing.Color, ByVal color3 As System.Drawing.Color, ByVal color4 As System.Drawing.Color) As GradientStructure
        CreateGradient.N = 4
        ReDim CreateGradient.Color(CreateGradient.N)
        ReDim CreateGradient.Position(CreateGradient.N)
        CreateGradient.Position(1) = position1
        CreateGradient.Position(2) = position2
        CreateGradient.Position(3) = position3
        CreateGradient.Position(4) = position4
        CreateGradient.Color(1) = color1
        CreateGradient.Color(2) = color2
        CreateGradient.Color(3) = color3
        CreateGradient.Color(4) = color4
    End Function


    ''' <summary>
    ''' Fills a 1-based table of 15 ready-made gradients, leaving presets(0) at its default.
    ''' Positions are passed through unchanged: preset 2 uses 30 and 700, and preset 3 uses 49 and
    ''' 50, which gives an almost hard edge between red and white.
    ''' </summary>
    Public Sub BuildGradientPresets(ByRef presetCount As Integer, ByRef presets() As GradientStructure)
        presetCount = 15
        ReDim presets(presetCount)
        presets(1) = CreateGradient(0, 100, Color.Red, Color.White)
        presets(2) = CreateGradient(30, 700, Color.Red, Color.White)
        presets(3) = CreateGradient(49, 50, Color.Red, Color.White)
        presets(4) = CreateGradient(0, 100, Color.Red, Color.Yellow)
        presets(5) = CreateGradient(0, 100, Color.Blue, Color.LightBlue)
        presets(6) = CreateGradient(0, 50, 100, Color.Red, Color.White, Color.Blue)
        presets(7) = CreateGradient(0, 20, 100, Color.Red, Color.White, Color.Blue)
        presets(8) = CreateGradient(0, 50, 100, Color.Red, Color.Yellow, Color.Blue)
        presets(9) = CreateGradient(0, 50, 100, Color.Black, Color.Gray, Color.White)
        presets(10) = CreateGradient(0, 50, 100, Color.Tan, Color.SkyBlue, Color.SpringGreen)
        presets(11) = CreateGradient(0, 33, 67, 100, Color.Red, Color.White, Color.Red, Color.White)
        presets(12) = CreateGradient(0, 15, 85, 100, Color.Red, Color.White, Color.Red, Color.White)
        presets(13) = CreateGradient(0, 5, 95, 100, Color.Red, Color.White, Color.Red, Color.White)
        presets(14) = CreateGradient(0, 33, 67, 100, Color.Red, Color.Yellow, Color.Green, Color.Blue)
        presets(15) = CreateGradient(0, 33, 67, 100, Color.Black, Color.Gray, Color.Black, Color.LightGray)
    End Sub
    ''' <summary>
    ''' Returns value0 for index 0 and value1 for index 1. Any other index leaves the function's
    ''' default result, 0.
    ''' </summary>
    Public Function SelectValue(ByVal index As Integer, ByVal value0 As Single, ByVal value1 As Single) As Single
        Select Case index
            Case 0
                SelectValue = value0
                Exit Select
            Case 1
                SelectValue = value1
                Exit Select

        End Select
    End Function
    ''' <summary>
    ''' Limits value to the range from minValue to maxValue. The upper test runs last, so if
    ''' minValue exceeds maxValue the result is maxValue; for example, value 5 with min 10 and max 3
    ''' gives 3.
    ''' </summary>
    Public Function ClampValue(ByVal value As Single, ByVal minValue As Single, ByVal maxValue As Single) As Single

        ClampValue = value
        If ClampValue < minValue Then ClampValue = minValue
        If ClampValue > maxValue Then ClampValue = maxValue


    End Function
    ''' <summary>
    ''' Double overload of ClampValue, with the same order of tests.
    ''' </summary>
    Public Function ClampValue(ByVal value As Double, ByVal minValue As Double, ByVal maxValue As Double) As Double

        ClampValue = value
        If ClampValue < minValue Then ClampValue = minValue
        If ClampValue > maxValue Then ClampValue = maxValue


    End Function

    ''' <summary>
    ''' Integer overload of ClampValue, with the same order of tests.
    ''' </summary>
    Public Function ClampValue(ByVal value As Integer, ByVal minValue As Integer, ByVal maxValue As Integer) As Integer

        ClampValue = value
        If ClampValue < minValue Then ClampValue = minValue
        If ClampValue > maxValue Then ClampValue = maxValue


    End Function
    ''' <summary>
    ''' pointCount selects the test. With 0 or 2 every point counts as inside. With 1 the two points
    ''' xs(0..1) and ys(0..1) span an ellipse's bounding box. Any other count treats the points as a
    ''' polygon and tests which side of each edge the point lies on.
    ''' </summary>
    Public Function IsPointInShape(ByRef pointCount As Integer, ByRef testPoint As PointF, ByRef xs() As Single, ByRef ys() As Single) As Boolean
        Dim Cross As Single
        Dim Idx As Integer
        Dim NextIdx As Integer
        Dim NegCount As Integer
        Dim PosCount As Integer
        Dim ZeroCount As Integer
        Dim P1 As PointF
        Select Case pointCount
            Case 2, 0
                IsPointInShape = True
                Exit Select
            Case 1
                ' Half-width and half-height give the ellipse's semi-axes. A flat box (either
                ' semi-axis 0) returns False instead of dividing by zero.
                Dim MagX As Single = Math.Abs(xs(1) - xs(0)) / 2
                Dim MagY As Single = Math.Abs(ys(1) - ys(0)) / 2

                If MagX = 0 Or MagY = 0 Then
                    IsPointInShape = False
                    Exit Function
                End If

                P1.X = Math.Abs(xs(1) + xs(0)) / 2
                P1.Y = Math.Abs(ys(1) + ys(0)) / 2
                ' Normalised ellipse equation: ((x − cx)/a)² + ((y − cy)/b)². A value up to 1 is
                ' on or inside the ellipse. For example, with box (0,0)–(4,2), centre (2,1), a = 2
                ' and b = 1, the point (3,1) gives 0.25, which is inside.
                Cross = (testPoint.X - P1.X) * (testPoint.X - P1.X) / (MagX * MagX)
                Cross = Cross + (testPoint.Y - P1.Y) * (testPoint.Y - P1.Y) / (MagY * MagY)
                If Cross > 1 Then
                    IsPointInShape = False

                Else
                    IsPointInShape = True
                End If
                Exit Select
            Case Else
                NegCount = 0
                PosCount = 0
                ZeroCount = 0
                ' Each edge runs from vertex Idx to Idx + 1 with no wraparound, so the arrays must
                ' hold pointCount + 1 entries, with the closing vertex repeated at index
                ' pointCount.
                For Idx = 0 To pointCount - 1
                    NextIdx = Idx + 1
                    ' 2-D cross product of the edge vector and the vector to the test point. Its
                    ' sign tells which side of the edge the point lies on, and 0 means it is on
                    ' the edge's line.
                    Cross = (testPoint.Y - ys(Idx)) * (xs(NextIdx) - xs(Idx)) - (testPoint.X - xs(Idx)) * (ys(NextIdx) - ys(Idx))

                    If Cross > 0 Then
                        PosCount = PosCount + 1
                        GoTo skipx
                    End If
                    If Cross < 0 Then
                        NegCount = NegCount + 1
                        GoTo skipx
                    End If
                    ZeroCount += 1
skipx:
                Next Idx
                ' A point lying on any edge's line counts as inside, whatever the other edges say.
                If ZeroCount > 0 Then
                    IsPointInShape = True
                    Exit Function
                End If
                ' Inside only when every edge sees the point on the same side. This holds for
                ' convex outlines; a point inside a concave polygon can get mixed signs and return
                ' False.
                If NegCount = 0 Or PosCount = 0 Then
                    IsPointInShape = True
                    Exit Function
                End If
                IsPointInShape = False
        End Select
    End Function
    ''' <summary>
    ''' Shoelace formula, wrapping the last vertex back to index 0. Only pointCount entries are
    ''' read, so no repeated closing vertex is needed. For example, the square (0,0), (2,0), (2,2),
    ''' (0,2) sums to 8 and gives area 4. Math.Abs makes the result independent of winding.
    ''' </summary>
    Public Function PolygonArea(ByVal pointCount As Integer, ByRef xs() As Single, ByRef ys() As Single) As Single
        Dim Idx As Integer
        Dim NextIdx As Integer
        For Idx = 0 To pointCount - 1
            If Idx = pointCount - 1 Then
                NextIdx = 0
            Else
                NextIdx = Idx + 1
            End If
            PolygonArea += xs(Idx) * ys(NextIdx) - xs(NextIdx) * ys(Idx)
        Next Idx
        PolygonArea = Math.Abs(PolygonArea / 2)
    End Function
    ''' <summary>
    ''' Draws a closed outline by joining consecutive points, then drawing a final segment from the
    ''' last point back to the first. pointCount must be at least 1, since xs(pointCount − 1) is
    ''' read.
    ''' </summary>
    Public Sub DrawClosedPolyline(ByRef linePen As System.Drawing.Pen, ByRef pointCount As Integer, ByRef xs() As Single, ByRef ys() As Single, ByRef gr As Graphics)
        Dim Idx As Integer
        Dim PrevIdx As Integer
        ' Antialiasing is switched off on the caller's Graphics, and this setting is left in place
        ' after the method returns.
        gr.SmoothingMode = SmoothingMode.None
        For Idx = 1 To pointCount - 1
            PrevIdx = Idx - 1
            gr.DrawLine(linePen, xs(PrevIdx), ys(PrevIdx), xs(Idx), ys(Idx))
        Next Idx
        gr.DrawLine(linePen, xs(pointCount - 1), ys(pointCount - 1), xs(0), ys(0))
    End Sub
    ''' <summary>
    ''' Scale factor applied to cap sizes when sizing the fill bounds: at least 1 for cap kinds 0
    ''' and 1, at least 2 for kinds 2 and 3, otherwise the pen width. For example, kind 2 with width
    ''' 5 gives 5, and with width 1 gives 2. Any other kind returns 0, which removes the cap room
    ''' entirely.
    ''' </summary>
    Public Function GetArrowScale(ByVal capType As Integer, ByVal penWidth As Integer) As Single
        Select Case capType
            Case 0
                If penWidth > 1 Then
                    GetArrowScale = penWidth
                Else
                    GetArrowScale = 1
                End If
                Exit Select
            Case 1
                If penWidth > 1 Then
                    GetArrowScale = penWidth
                Else
                    GetArrowScale = 1
                End If
                Exit Select
            Case 2, 3
                If penWidth > 2 Then
                    GetArrowScale = penWidth
                Else
                    GetArrowScale = 2
                End If
                Exit Select

        End Select
    End Function
    ''' <summary>
    ''' Turns the two cap lengths into the room before the line (startOffset) and the total extra
    ''' length (totalOffset), counting only positive lengths. For example, begin 4 with end 0 gives
    ''' 4 and 4; begin 0 with end 3 gives 0 and 3; begin 4 with end 3 gives 4 and 7.
    ''' </summary>
    Public Sub ComputeCapOffsets(ByRef beginLength As Single, ByRef endLength As Single, ByRef startOffset As Single, ByRef totalOffset As Single)
        If beginLength > 0 Then
            If endLength > 0 Then
                startOffset = beginLength
                totalOffset = beginLength + endLength
            Else
                startOffset = beginLength
                totalOffset = beginLength
            End If
        ElseIf endLength > 0 Then
            startOffset = 0
            totalOffset = endLength
        Else
            startOffset = 0
            totalOffset = 0
        End If
    End Sub
    ''' <summary>
    ''' Preset table of cap sizes per arrow style. The arguments to SetCapValues are, in order:
    ''' kind, width, length, ExtraWidth, ExtraLength. A pen width of exactly 1 selects the first row
    ''' and any other width the second. Arrow types outside 0 to 40 leave cap unchanged, so callers
    ''' start from a fresh structure.
    ''' </summary>
    Public Sub ApplyArrowCapPreset(ByVal arrowType As Integer, ByRef cap As PenCapAdjStructure, ByVal penWidth As Integer)
        Select Case arrowType
            Case 0
                ' Style 0 means no arrow: every size is 0, so no room is added for this end.
                SetCapValues(0, 0, 0, 0, 0, cap)

            Case 1

                If penWidth = 1 Then
                    SetCapValues(1, 4, 0, 0, 0, cap)
                Else
                    SetCapValues(1, 4, 0.7, 0, 0.5, cap)
                End If

            Case 2
                If penWidth = 1 Then
                    SetCapValues(1, 7, 0, 0, 0, cap)
                Else
                    SetCapValues(1, 7, 0.7, 0, 0.5, cap)
                End If

            Case 3
                If penWidth = 1 Then
                    SetCapValues(1, 10, 0, 0, 0, cap)
                Else
                    SetCapValues(1, 10, 0.7, 0, 0.5, cap)
                End If


            Case 4
                If penWidth = 1 Then
                    SetCapValues(1, 13, 0, 0, 0, cap)
                Else
                    SetCapValues(1, 13, 0.7, 0, 0.5, cap)
                End If

            Case 5
                If penWidth = 1 Then
                    SetCapValues(1, 16, 0, 0, 0, cap)
                Else
                    SetCapValues(1, 16, 0.7, 0, 2.5, cap)
                End If

            Case 6
                If penWidth = 1 Then
                    SetCapValues(1, 2.5, 0, 0, 1, cap)
                Else
                    SetCapValues(1, 2.5, 1.1, 0, 1, cap)
                End If

            Case 7
                If penWidth = 1 Then
                    SetCapValues(1, 4, 0, 0, 1, cap)
                Else
                    SetCapValues(1, 4, 1.1, 0, 1, cap)
                End If


            Case 8
                If penWidth = 1 Then
                    SetCapValues(1, 5.5, 0, 0, 1, cap)
                Else
                    SetCapValues(1, 5.5, 1.1, 0, 1, cap)
                End If

            Case 9
                If penWidth = 1 Then
                    SetCapValues(1, 7, 0, 0, 1, cap)
                Else
                    SetCapValues(1, 7, 1.1, 0, 1, cap)
                End If


            Case 10
                If penWidth = 1 Then
                    SetCapValues(1, 8.5, 0, 0, 0, cap)
                Else
                    SetCapValues(1, 8.5, 1.1, 0, 0.8, cap)
                End If


            Case 11
                If penWidth = 1 Then
                    SetCapValues(1, 2, 1.6, 0, 1, cap)
                Else
                    SetCapValues(1, 2, 1.6, 0, 1.2, cap)
                End If

            Case 12
                If penWidth = 1 Then
                    SetCapValues(1, 3, 1.6, 0, 1, cap)
                Else
                    SetCapValues(1, 3, 1.6, 0, 1.2, cap)
                End If


            Case 13
                If penWidth = 1 Then
                    SetCapValues(1, 4, 1.6, 0, 1, cap)
                Else
                    SetCapValues(1, 4, 1.6, 0, 1.2, cap)
                End If
            Case 14
                If penWidth = 1 Then
                    SetCapValues(1, 5, 1.6, 0, 1, cap)
                Else
                    SetCapValues(1, 5, 1.6, 0, 1.2, cap)
                End If


            Case 15
                If penWidth = 1 Then
                    SetCapValues(1, 6, 1.6, 0, 1, cap)
                Else
                    SetCapValues(1, 6, 1.6, 0, 1, cap)
                End If

            ' For styles 16 to 19 both branches give the same values, so the pen width makes no
            ' difference.
            Case 16
                If penWidth = 1 Then
                    SetCapValues(2, 2, 0, 0, 0, cap)
                Else
                    SetCapValues(2, 2, 0, 0, 0, cap)
                End If


            Case 17
                If penWidth = 1 Then
                    SetCapValues(3, 3, 0, 0, 0, cap)
                Else
                    SetCapValues(3, 3, 0, 0, 0, cap)
                End If


            Case 18
                If penWidth = 1 Then
                    SetCapValues(3, 4.5, 0, 0, 0, cap)
                Else
                    SetCapValues(3, 4.5, 0, 0, 0, cap)
                End If


            Case 19
                If penWidth = 1 Then
                    SetCapValues(3, 6.0, 0, 0, 0, cap)
                Else
                    SetCapValues(3, 6.0, 0, 0, 0, cap)
                End If

            Case 20
                If penWidth = 1 Then
                    SetCapValues(3, 7.4, 0, 0.5, 0, cap)
                Else
                    SetCapValues(3, 7.4, 0, 1, 0, cap)
                End If

            Case 21
                If penWidth = 1 Then
                    SetCapValues(3, 1.33, 0, 0.5, 0, cap)
                Else
                    SetCapValues(3, 1.33, 0, 1, 0, cap)
                End If


            Case 22
                If penWidth = 1 Then
                    SetCapValues(3, 2, 0, 0.5, 0, cap)
                Else
                    SetCapValues(3, 2, 0, 1, 0, cap)
                End If


            Case 23
                If penWidth = 1 Then
                    SetCapValues(3, 3, 0, 0.5, 0, cap)
                Else
                    SetCapValues(3, 3, 0, 1, 0, cap)
                End If


            Case 24
                If penWidth = 1 Then
                    SetCapValues(3, 4, 0, 0.5, 0, cap)
                Else
                    SetCapValues(3, 4, 0, 0.8, 0, cap)
                End If


            Case 25
                If penWidth = 1 Then
                    SetCapValues(3, 5, 0, 0.5, 0, cap)
                Else
                    SetCapValues(3, 5, 0, 1, 0, cap)
                End If

            ' Styles 26 to 30 set a nonzero ExtraWidth. In ComputeArrowBounds this widens the
            ' assumed stroke: for example, style 27 at width 1 makes it 3.2 × 1 wide.
            Case 26
                If penWidth = 1 Then
                    SetCapValues(1, 3, 0.5, 2, 0.5, cap)
                Else
                    SetCapValues(1, 3, 0.5, 2, 0.5, cap)
                End If

            Case 27
                If penWidth = 1 Then
                    SetCapValues(1, 6, 0.5, 3.2, 0.5, cap)
                Else
                    SetCapValues(1, 6, 0.5, 3.4, 0.5, cap)
                End If


            Case 28
                If penWidth = 1 Then
                    SetCapValues(1, 9, 0.5, 5, 0.5, cap)
                Else
                    SetCapValues(1, 9, 0.5, 5, 0.5, cap)
                End If


            Case 29
                If penWidth = 1 Then
                    SetCapValues(1, 12, 0.5, 6, 0.5, cap)
                Else
                    SetCapValues(1, 12, 0.5, 6.5, 0.5, cap)
                End If

            Case 30
                If penWidth = 1 Then
                    SetCapValues(1, 15, 0.5, 6.6, 0.5, cap)
                Else
                    SetCapValues(1, 15, 0.5, 7.8, 0.5, cap)
                End If

            ' From style 31 on, the thin-pen row gives larger length and extra values than the
            ' thick-pen row, since these are multiplied by the pen width later.
            Case 31
                If penWidth = 1 Then
                    SetCapValues(2, 1.5, 0.7, 1.4, 1.4, cap)
                Else
                    SetCapValues(2, 1.5, 0.7, 1, 1, cap)
                End If

            Case 32
                If penWidth = 1 Then
                    SetCapValues(3, 3, 2.6, 2, 2, cap)
                Else
                    SetCapValues(3, 3, 1.5, 1.5, 1.5, cap)
                End If


            Case 33
                If penWidth = 1 Then
                    SetCapValues(3, 4.5, 3.9, 2.8, 2.8, cap)
                Else
                    SetCapValues(3, 4.5, 2.5, 2, 2, cap)
                End If


            Case 34
                If penWidth = 1 Then
                    SetCapValues(3, 6, 5.5, 3.4, 3.4, cap)
                Else
                    SetCapValues(3, 6, 3, 2.2, 2.2, cap)
                End If


            Case 35
                If penWidth = 1 Then
                    SetCapValues(3, 7.5, 4.5, 3.5, 3.5, cap)
                Else
                    SetCapValues(3, 7.5, 3.75, 2.5, 2.5, cap)
                End If


            Case 36
                If penWidth = 1 Then
                    SetCapValues(2, 2, 1.9, 1.4, 1.4, cap)
                Else
                    SetCapValues(2, 2, 1.3, 1, 1, cap)
                End If


            Case 37
                If penWidth = 1 Then
                    SetCapValues(3, 3, 2.6, 2, 2, cap)
                Else
                    SetCapValues(3, 3, 1.5, 1.3, 1.3, cap)
                End If

            Case 38
                If penWidth = 1 Then
                    SetCapValues(3, 4.5, 3.9, 2.8, 2.8, cap)
                Else
                    SetCapValues(3, 4.5, 2.5, 1.6, 1.6, cap)
                End If


            Case 39
                If penWidth = 1 Then
                    SetCapValues(3, 6, 5.5, 3.3, 3.3, cap)
                Else
                    SetCapValues(3, 6, 3, 1.8, 1.8, cap)
                End If


            Case 40
                If penWidth = 1 Then
                    SetCapValues(3, 7.5, 4.5, 2.8, 2.8, cap)
                Else
                    SetCapValues(3, 7.5, 3.75, 2.2, 2.2, cap)
                End If

        End Select
    End Sub


    ''' <summary>
    ''' Collapses the current line group's "own or inherited" settings into one stand-alone
    ''' lineFormat. Fill comes from the group itself (type 0), group 0 (type 1) or the symbol group
    ''' with the same index (type 2). Transparency, style and width come from the group itself (type
    ''' 0) or group 0 (otherwise). lineFormat.Fill and lineFormat.Style receive the objects returned
    ''' by AppHelpers.DeepClone, not the group's own fields.
    ''' </summary>
    Public Sub ResolveLineFormat(ByRef lineGroups As LineGroupsStructure, ByRef symbolGroups As SymbolGroupsStructure, ByRef lineFormat As LineFormatStructure)
        ' A FillType outside 0 to 2 matches no case and leaves lineFormat.Fill as it was.
        Select Case lineGroups.Group(lineGroups.Grp).FillType
            Case 0
                Dim Source As Object = lineGroups.Group(lineGroups.Grp).Fill
                Dim Cloned As Object = AppHelpers.DeepClone(Source)

                lineGroups.Group(lineGroups.Grp).Fill = Source
                lineFormat.Fill = Cloned
                Exit Select
            Case 1
                Dim Source As Object = lineGroups.Group(0).Fill
                Dim Cloned As Object = AppHelpers.DeepClone(Source)
                lineGroups.Group(0).Fill = Source
                lineFormat.Fill = Cloned
                Exit Select
            Case 2
                Dim Source As Object = symbolGroups.Group(lineGroups.Grp).Fill
                Dim Cloned As Object = AppHelpers.DeepClone(Source)
                symbolGroups.Group(lineGroups.Grp).Fill = Source
                lineFormat.Fill = Cloned
                Exit Select

        End Select
        If lineGroups.Group(lineGroups.Grp).TransparencyType = 0 Then
            lineFormat.Transparency = lineGroups.Group(lineGroups.Grp).Transparency
        Else
            lineFormat.Transparency = lineGroups.Group(0).Transparency

        End If
        Select Case lineGroups.Group(lineGroups.Grp).StyleType
            Case 0
                Dim Source As Object = lineGroups.Group(lineGroups.Grp).Style
                Dim Cloned As Object = AppHelpers.DeepClone(Source)
                lineGroups.Group(lineGroups.Grp).Style = Source
                lineFormat.Style = Cloned
                Exit Select
            Case Else
                Dim Source As Object = lineGroups.Group(0).Style
                Dim Cloned As Object = AppHelpers.DeepClone(Source)
                lineGroups.Group(0).Style = Source
                lineFormat.Style = Cloned
                Exit Select

        End Select
        ' Width is resolved separately from style. A group can take group 0's style but keep its
        ' own width, or the reverse; this line overwrites the width inside the style chosen above.
        If lineGroups.Group(lineGroups.Grp).WidthType = 0 Then
            lineFormat.Style.Width = lineGroups.Group(lineGroups.Grp).Style.Width
        Else
            lineFormat.Style.Width = lineGroups.Group(0).Style.Width
        End If
        ' A one-pixel line with no arrow at either end also forces the fill's LineWidth to 1.
        If lineFormat.Style.Width = 1 Then
            If lineFormat.Style.BeginArrow = 0 Then If lineFormat.Style.EndArrow = 0 Then lineFormat.Fill.LineWidth = 1
        End If

        ' Every selector is reset to 0 ("use own value"), so later code reading lineFormat does
        ' not redirect to group 0 again.
        lineFormat.FillType = 0
        lineFormat.StyleType = 0
        lineFormat.WidthType = 0
        lineFormat.TransparencyType = 0

    End Sub
    ''' <summary>
    ''' Gives the length a tick mark takes up: 0 when the tick mark is inactive, or when
    ''' PlotHelpers2.IsInRange rejects its Position for the bounds 0 and 2.
    ''' </summary>
    Public Function GetTickmarkLength(ByVal tickmark As TickmarkStructure) As Integer
        GetTickmarkLength = 0
        If tickmark.Active = 0 Then Exit Function
        If PlotHelpers2.IsInRange(tickmark.Position, 0, 2) Then GetTickmarkLength = tickmark.Length

    End Function

    ''' <summary>
    ''' Builds the pen for a line with arrow caps. shapeType selects how the fill bounds are laid
    ''' out: 0 for a horizontal span of X1/X2, 1 for a vertical one, 2 for any diagonal, 3 and 5 for
    ''' spans over the BX/BY points, and 4 to keep the fill's stored bounds. The fill is resolved as
    ''' in ResolveLineFormat, except that FillType 2 also reads the line group's own fill here.
    ''' </summary>
    Public Sub CreateArrowPen(ByVal shapeType As Integer, ByRef lineGroups As LineGroupsStructure, ByRef linePoints As LinePointsStructure, ByRef arrowPen As System.Drawing.Pen)
        Dim LineFill As FillStructure
        Dim LineStyle As LineStyleStructure
        Dim TransBrush As Brush = Nothing
        ' Wraps an out-of-range group index back into 1 to NumGroups by repeated subtraction. For
        ' example, with NumGroups 3, index 7 becomes 4 and then 1. An index equal to NumGroups
        ' stays as it is. With no groups, group 0 is used.
        Dim Grp As Integer = lineGroups.Grp
        If lineGroups.NumGroups > 0 Then
            Do While Grp > lineGroups.NumGroups
                Grp -= lineGroups.NumGroups
            Loop
        Else
            Grp = 0
        End If
        With lineGroups.Group(Grp)
            Select Case .FillType
                Case 0
                    Dim Source As Object = .Fill
                    Dim Cloned As Object = AppHelpers.DeepClone(Source)
                    .Fill = Source
                    LineFill = Cloned
                    Exit Select
                Case 1
                    Dim Source As Object = lineGroups.Group(0).Fill
                    Dim Cloned As Object = AppHelpers.DeepClone(Source)
                    lineGroups.Group(0).Fill = Source
                    LineFill = Cloned
                    Exit Select
                Case 2
                    Dim Source As Object = .Fill
                    Dim Cloned As Object = AppHelpers.DeepClone(Source)
                    .Fill = Source
                    LineFill = Cloned
                    Exit Select

            End Select

            Dim Alpha As Integer
            Select Case .TransparencyType
                Case 0
                    Alpha = .Transparency
                    Exit Select
                Case Else
                    Alpha = lineGroups.Group(0).Transparency
                    Exit Select

            End Select
            ' Converts a transparency percentage to an alpha byte: 0 gives 255 (opaque), 100 gives
            ' 0, and 40 gives 255 − 102 = 153. Assigning to Integer rounds the Double result.
            Alpha = 255 - Alpha * 2.55
            Select Case .StyleType
                Case 0
                    Dim Source As Object = .Style
                    Dim Cloned As Object = AppHelpers.DeepClone(Source)
                    .Style = Source
                    LineStyle = Cloned
                    Exit Select
                Case Else
                    Dim Source As Object = lineGroups.Group(0).Style
                    Dim Cloned As Object = AppHelpers.DeepClone(Source)
                    lineGroups.Group(0).Style = Source
                    LineStyle = Cloned
                    Exit Select

            End Select
            Dim CapScale As Single
            Dim MagX As Single
            Dim MagY As Single
            ' As in ResolveLineFormat, the width can come from a different group than the style
            ' does, so it is written over the cloned style's width.
            Select Case .WidthType
                Case 0
                    LineStyle.Width = .Style.Width
                Case Else
                    LineStyle.Width = lineGroups.Group(0).Style.Width
            End Select
            If LineStyle.Width <= 1 Then
                If LineStyle.BeginArrow = 0 Then If LineStyle.EndArrow = 0 Then LineFill.LineWidth = 1
            End If

            MagY = Math.Abs(linePoints.BY1 - linePoints.BY2)
            MagX = Math.Abs(linePoints.BX1 - linePoints.BX2)
            Select Case shapeType
                Case 0
                    Dim ArrowSfla As PenCapAdjStructure
                    Dim ArrowSflb As PenCapAdjStructure
                    Dim ArrowSfl As PenCapAdjStructure

                    ApplyArrowCapPreset(LineStyle.BeginArrow, ArrowSfla, LineStyle.Width)
                    ApplyArrowCapPreset(LineStyle.EndArrow, ArrowSflb, LineStyle.Width)
                    ' The cap with the larger CapWidth decides the cap kind passed to
                    ' GetArrowScale. On a tie the begin cap wins.
                    If ArrowSfla.CapWidth >= ArrowSflb.CapWidth Then
                        ArrowSfl = AppHelpers.DeepClone(ArrowSfla)

                    Else
                        ArrowSfl = AppHelpers.DeepClone(ArrowSflb)

                    End If

                    CapScale = GetArrowScale(ArrowSfl.LCType, LineStyle.Width)
                    ' The bounds are extended to the left by the begin cap's length, and widened
                    ' by both caps' lengths, each times CapScale. A further 0.5 on each side (1 in
                    ' total) keeps edge pixels inside the brush.
                    LineFill.Bounds.X = SpecialFunctions.Minimum(linePoints.X1, linePoints.X2) - ArrowSfla.CapLength * CapScale - 0.5
                    LineFill.Bounds.Width = Math.Abs(linePoints.X2 - linePoints.X1) + (ArrowSfla.CapLength + ArrowSflb.CapLength) * CapScale + 1
                    If ArrowSfl.CapWidth <> 0 Then
                        ' The height covers the wider cap, centred on the line's Y. For example,
                        ' caps of width 4 and 7 with scale 2 give height 15, starting 7.5 above
                        ' the smaller Y.
                        LineFill.Bounds.Y = SpecialFunctions.Minimum(linePoints.Y1, linePoints.Y2) - SpecialFunctions.Maximum(ArrowSfla.CapWidth, ArrowSflb.CapWidth) / 2 * CapScale - 0.5
                        LineFill.Bounds.Height = SpecialFunctions.Maximum(ArrowSfla.CapWidth, ArrowSflb.CapWidth) * CapScale + 1
                    Else
                        ' With no cap width, the height falls back to a band one CapScale thick,
                        ' centred on the line.
                        LineFill.Bounds.Y = SpecialFunctions.Minimum(linePoints.Y1, linePoints.Y2) - CapScale / 2 - 0.5
                        LineFill.Bounds.Height = CapScale + 1
                    End If

                Case 5
                    Dim ArrowSfla As PenCapAdjStructure
                    Dim ArrowSflb As PenCapAdjStructure
                    Dim ArrowSfl As PenCapAdjStructure
                    Dim R1, R2, Mag As Single
                    ApplyArrowCapPreset(LineStyle.BeginArrow, ArrowSfla, LineStyle.Width)
                    ApplyArrowCapPreset(LineStyle.EndArrow, ArrowSflb, LineStyle.Width)
                    If ArrowSfla.CapWidth >= ArrowSflb.CapWidth Then
                        ArrowSfl = AppHelpers.DeepClone(ArrowSfla)

                    Else
                        ArrowSfl = AppHelpers.DeepClone(ArrowSflb)

                    End If

                    CapScale = GetArrowScale(ArrowSfl.LCType, LineStyle.Width)
                    ' R1 is the room before the line and R2 the total extra length, taken from the
                    ' two cap lengths. Nonpositive lengths count as 0.
                    ComputeCapOffsets(ArrowSfla.CapLength, ArrowSflb.CapLength, R1, R2)
                    Mag = SpecialFunctions.Maximum(ArrowSfla.CapWidth, ArrowSflb.CapWidth) / 2
                    ' Without cap width, a half-height of 1 stands in, so the fill bounds never
                    ' collapse to zero height.
                    If Mag <= 0.0 Then Mag = 1
                    LineFill.Bounds.X = SpecialFunctions.Minimum(linePoints.BX1, linePoints.BX2) - R1 * CapScale - 0.5
                    LineFill.Bounds.Width = Math.Abs(linePoints.BX2 - linePoints.BX1) + R2 * CapScale + 1.0
                    LineFill.Bounds.Y = SpecialFunctions.Minimum(linePoints.BY1, linePoints.BY2) - Mag * CapScale - 0.5
                    LineFill.Bounds.Height = Math.Abs(linePoints.BY2 - linePoints.BY1) + Mag * 2.0 * CapScale + 1.0
                Case 1
                    ' Turning the fill angle by 90 for vertical shapes (and by 45 for diagonal
                    ' ones below, -45 for falling ones) keeps a gradient running along the line the
                    ' same way as on a horizontal line.
                    LineFill.Angle += 90
                    Dim ArrowSfla As PenCapAdjStructure
                    Dim ArrowSflb As PenCapAdjStructure
                    Dim ArrowSfl As PenCapAdjStructure

                    ApplyArrowCapPreset(LineStyle.BeginArrow, ArrowSfla, LineStyle.Width)
                    ApplyArrowCapPreset(LineStyle.EndArrow, ArrowSflb, LineStyle.Width)
                    If ArrowSfla.CapWidth >= ArrowSflb.CapWidth Then
                        ArrowSfl = AppHelpers.DeepClone(ArrowSfla)

                    Else
                        ArrowSfl = AppHelpers.DeepClone(ArrowSflb)

                    End If
                    CapScale = GetArrowScale(ArrowSfl.LCType, LineStyle.Width)

                    LineFill.Bounds.Y = SpecialFunctions.Minimum(linePoints.Y1, linePoints.Y2) - ArrowSfla.CapLength * CapScale - 0.5
                    LineFill.Bounds.Height = Math.Abs(linePoints.Y2 - linePoints.Y1) + (ArrowSfla.CapLength + ArrowSflb.CapLength) * CapScale + 1
                    If ArrowSfl.CapWidth <> 0 Then
                        LineFill.Bounds.X = SpecialFunctions.Minimum(linePoints.X1, linePoints.X2) - SpecialFunctions.Maximum(ArrowSfla.CapWidth, ArrowSflb.CapWidth) / 2 * CapScale - 0.5
                        LineFill.Bounds.Width = SpecialFunctions.Maximum(ArrowSfla.CapWidth, ArrowSflb.CapWidth) * CapScale + 1
                    Else
                        LineFill.Bounds.X = SpecialFunctions.Minimum(linePoints.X1, linePoints.X2) - CapScale / 2 - 0.5
                        LineFill.Bounds.Width = CapScale + 1
                    End If
                Case 3
                    LineFill.Angle += 90
                    Dim ArrowSfla As PenCapAdjStructure
                    Dim ArrowSflb As PenCapAdjStructure
                    Dim ArrowSfl As PenCapAdjStructure
                    Dim M As Single
                    ApplyArrowCapPreset(LineStyle.BeginArrow, ArrowSfla, LineStyle.Width)
                    ApplyArrowCapPreset(LineStyle.EndArrow, ArrowSflb, LineStyle.Width)
                    If ArrowSfla.CapWidth >= ArrowSflb.CapWidth Then
                        ArrowSfl = AppHelpers.DeepClone(ArrowSfla)

                    Else
                        ArrowSfl = AppHelpers.DeepClone(ArrowSflb)

                    End If
                    CapScale = GetArrowScale(ArrowSfl.LCType, LineStyle.Width)
                    M = SpecialFunctions.Maximum(ArrowSfla.CapWidth, ArrowSflb.CapWidth)
                    ' The same fallback as above: a zero cap width is treated as 1.
                    If M <= 0.0 Then M = 1
                    LineFill.Bounds.Y = SpecialFunctions.Minimum(linePoints.BY1, linePoints.BY2) - ArrowSfla.CapLength * CapScale - 0.5
                    LineFill.Bounds.Height = Math.Abs(linePoints.BY2 - linePoints.BY1) + (ArrowSfla.CapLength + ArrowSflb.CapLength) * CapScale + 1
                    LineFill.Bounds.X = SpecialFunctions.Minimum(linePoints.BX1, linePoints.BX2) - M / 2 * CapScale - 0.5
                    LineFill.Bounds.Width = Math.Abs(linePoints.BX2 - linePoints.BX1) + M * CapScale + 1.0
                Case 2
                    ' A falling line (y growing with x on the page) turns the gradient the other way,
                    ' so it runs along the line as it does on a rising one.
                    If (linePoints.Y2 - linePoints.Y1) * (linePoints.X2 - linePoints.X1) > 0 Then LineFill.Angle -= 45 Else LineFill.Angle += 45
                    Dim ArrowSfla As PenCapAdjStructure
                    Dim ArrowSflb As PenCapAdjStructure
                    Dim MinX, MaxX, MinY, MaxY As Single
                    ApplyArrowCapPreset(LineStyle.BeginArrow, ArrowSfla, LineStyle.Width)
                    ApplyArrowCapPreset(LineStyle.EndArrow, ArrowSflb, LineStyle.Width)
                    ComputeArrowBounds(linePoints.X1, linePoints.Y1, linePoints.X2, linePoints.Y2, LineStyle.Width, ArrowSfla, ArrowSflb, MinX, MaxX, MinY, MaxY)
                    ' For a gradient fill (BrushType 2 with a nonzero GradientType), the box is
                    ' used exactly as computed from the stroke corners. Other fills get the
                    ' half-pixel pad on each side.
                    If LineFill.BrushType = 2 And LineFill.GradientType <> 0 Then
                        LineFill.Bounds.Y = MinY
                        LineFill.Bounds.Height = Math.Abs(MinY - MaxY)
                        LineFill.Bounds.X = MinX
                        LineFill.Bounds.Width = Math.Abs(MinX - MaxX)
                    Else
                        LineFill.Bounds.Y = MinY - 0.5
                        LineFill.Bounds.Height = Math.Abs(MaxY - MinY) + 1
                        LineFill.Bounds.X = MinX - 0.5
                        LineFill.Bounds.Width = Math.Abs(MaxX - MinX) + 1
                    End If
                ' Shape 4 adds no cap room, so the fill keeps the bounds it was cloned with.
                Case 4

            End Select
            ' The brush is built from the adjusted fill and alpha. The pen is then given both cap
            ' styles and the dash pattern. The local brush is disposed once the pen exists.
            PlotHelpers.CreateFillBrush(Alpha, 1, LineFill, TransBrush)
            arrowPen = New Pen(TransBrush, LineStyle.Width)
            PlotHelpers.ApplyLineCap(0, LineStyle.BeginArrow, arrowPen)
            PlotHelpers.ApplyLineCap(1, LineStyle.EndArrow, arrowPen)
            PlotHelpers.ApplyDashPattern(LineStyle.Pattern.PatternChoice, arrowPen)
            TransBrush.Dispose()

        End With
    End Sub
    ''' <summary>
    ''' Symbol-line variant of CreateArrowPen. FillType 2 takes the fill from the symbol group with
    ''' the same wrapped index. Shapes 1, 3 and 5 place each cap's room at whichever end actually
    ''' lies at the top or the left, rather than always assuming the begin cap comes first.
    ''' </summary>
    Public Sub CreateSymbolArrowPen(ByVal shapeType As Integer, ByRef lineGroups As LineGroupsStructure, ByRef linePoints As LinePointsStructure, ByRef arrowPen As System.Drawing.Pen, ByRef symbolGroups As SymbolGroupsStructure)
        Dim LineFill As FillStructure
        Dim LineStyle As LineStyleStructure
        Dim TransBrush As Brush = Nothing
        Dim Grp As Integer = lineGroups.Grp
        If lineGroups.NumGroups > 0 Then
            Do While Grp > lineGroups.NumGroups
                Grp -= lineGroups.NumGroups
            Loop
        Else
            Grp = 0
        End If
        With lineGroups.Group(Grp)
            Select Case .FillType
                Case 0
                    Dim Source As Object = .Fill
                    Dim Cloned As Object = AppHelpers.DeepClone(Source)
                    .Fill = Source
                    LineFill = Cloned
                    Exit Select
                Case 1
                    Dim Source As Object = lineGroups.Group(0).Fill
                    Dim Cloned As Object = AppHelpers.DeepClone(Source)
                    lineGroups.Group(0).Fill = Source
                    LineFill = Cloned
                    Exit Select
                Case 2
                    ' Grp here is the wrapped index, so symbolGroups must have at least as many
                    ' entries as the wrapped line group index.
                    Dim Source As Object = symbolGroups.Group(Grp).Fill
                    Dim Cloned As Object = AppHelpers.DeepClone(Source)
                    symbolGroups.Group(Grp).Fill = Source
                    LineFill = Cloned
                    Exit Select

            End Select

            Dim Alpha As Integer
            Select Case .TransparencyType
                Case 0
                    Alpha = .Transparency
                    Exit Select
                Case Else
                    Alpha = lineGroups.Group(0).Transparency
                    Exit Select

            End Select
            ' Converts transparency to alpha as above: a 0 to 100 percentage maps to 255 down to
            ' 0.
            Alpha = 255 - Alpha * 2.55
            Select Case .StyleType
                Case 0
                    Dim Source As Object = .Style
                    Dim Cloned As Object = AppHelpers.DeepClone(Source)
                    .Style = Source
                    LineStyle = Cloned
                    Exit Select
                Case Else
                    Dim Source As Object = lineGroups.Group(0).Style
                    Dim Cloned As Object = AppHelpers.DeepClone(Source)
                    lineGroups.Group(0).Style = Source
                    LineStyle = Cloned
                    Exit Select

            End Select
            Dim CapScale As Single
            Dim MagX As Single
            Dim MagY As Single
            Select Case .WidthType
                Case 0
                    LineStyle.Width = .Style.Width
                Case Else
                    LineStyle.Width = lineGroups.Group(0).Style.Width
            End Select
            If LineStyle.Width <= 1 Then
                If LineStyle.BeginArrow = 0 Then If LineStyle.EndArrow = 0 Then LineFill.LineWidth = 1
            End If

            MagY = Math.Abs(linePoints.BY1 - linePoints.BY2)
            MagX = Math.Abs(linePoints.BX1 - linePoints.BX2)
            Select Case shapeType
                Case 0
                    Dim ArrowSfla As PenCapAdjStructure
                    Dim ArrowSflb As PenCapAdjStructure
                    Dim ArrowSfl As PenCapAdjStructure

                    ApplyArrowCapPreset(LineStyle.BeginArrow, ArrowSfla, LineStyle.Width)
                    ApplyArrowCapPreset(LineStyle.EndArrow, ArrowSflb, LineStyle.Width)
                    If ArrowSfla.CapWidth >= ArrowSflb.CapWidth Then
                        ArrowSfl = AppHelpers.DeepClone(ArrowSfla)

                    Else
                        ArrowSfl = AppHelpers.DeepClone(ArrowSflb)

                    End If

                    CapScale = GetArrowScale(ArrowSfl.LCType, LineStyle.Width)
                    LineFill.Bounds.X = SpecialFunctions.Minimum(linePoints.X1, linePoints.X2) - ArrowSfla.CapLength * CapScale - 0.5
                    LineFill.Bounds.Width = Math.Abs(linePoints.X2 - linePoints.X1) + (ArrowSfla.CapLength + ArrowSflb.CapLength) * CapScale + 1
                    If ArrowSfl.CapWidth <> 0 Then
                        LineFill.Bounds.Y = SpecialFunctions.Minimum(linePoints.Y1, linePoints.Y2) - SpecialFunctions.Maximum(ArrowSfla.CapWidth, ArrowSflb.CapWidth) / 2 * CapScale - 0.5
                        LineFill.Bounds.Height = SpecialFunctions.Maximum(ArrowSfla.CapWidth, ArrowSflb.CapWidth) * CapScale + 1
                    Else
                        LineFill.Bounds.Y = SpecialFunctions.Minimum(linePoints.Y1, linePoints.Y2) - CapScale / 2 - 0.5
                        LineFill.Bounds.Height = CapScale + 1
                    End If

                Case 5
                    Dim ArrowSfla As PenCapAdjStructure
                    Dim ArrowSflb As PenCapAdjStructure
                    Dim ArrowSfl As PenCapAdjStructure
                    Dim R1, R2, Mag As Single
                    ApplyArrowCapPreset(LineStyle.BeginArrow, ArrowSfla, LineStyle.Width)
                    ApplyArrowCapPreset(LineStyle.EndArrow, ArrowSflb, LineStyle.Width)
                    If ArrowSfla.CapWidth >= ArrowSflb.CapWidth Then
                        ArrowSfl = AppHelpers.DeepClone(ArrowSfla)

                    Else
                        ArrowSfl = AppHelpers.DeepClone(ArrowSflb)

                    End If

                    CapScale = GetArrowScale(ArrowSfl.LCType, LineStyle.Width)
                    ' The room left of the line is for the cap of the end at the left (the end cap of a
                    ' line drawn leftward, a horizontal box plot's lower whisker).
                    ComputeCapOffsets(If(linePoints.BX1 <= linePoints.BX2, ArrowSfla, ArrowSflb).CapLength, If(linePoints.BX1 <= linePoints.BX2, ArrowSflb, ArrowSfla).CapLength, R1, R2)
                    Mag = SpecialFunctions.Maximum(ArrowSfla.CapWidth, ArrowSflb.CapWidth) / 2
                    If Mag <= 0.0 Then Mag = 1
                    ' A vertical line (a vertical box plot's whisker) turns the fill by 90, so a gradient
                    ' runs along it as along a horizontal one.
                    If linePoints.BX1 = linePoints.BX2 Then LineFill.Angle += 90
                    LineFill.Bounds.X = SpecialFunctions.Minimum(linePoints.BX1, linePoints.BX2) - R1 * CapScale - 0.5
                    LineFill.Bounds.Width = Math.Abs(linePoints.BX2 - linePoints.BX1) + R2 * CapScale + 1.0
                    LineFill.Bounds.Y = SpecialFunctions.Minimum(linePoints.BY1, linePoints.BY2) - Mag * CapScale - 0.5
                    LineFill.Bounds.Height = Math.Abs(linePoints.BY2 - linePoints.BY1) + Mag * 2.0 * CapScale + 1.0
                Case 1
                    LineFill.Angle += 90
                    Dim ArrowSfla As PenCapAdjStructure
                    Dim ArrowSflb As PenCapAdjStructure
                    Dim ArrowSfl As PenCapAdjStructure

                    ApplyArrowCapPreset(LineStyle.BeginArrow, ArrowSfla, LineStyle.Width)
                    ApplyArrowCapPreset(LineStyle.EndArrow, ArrowSflb, LineStyle.Width)
                    If ArrowSfla.CapWidth >= ArrowSflb.CapWidth Then
                        ArrowSfl = AppHelpers.DeepClone(ArrowSfla)

                    Else
                        ArrowSfl = AppHelpers.DeepClone(ArrowSflb)

                    End If
                    CapScale = GetArrowScale(ArrowSfl.LCType, LineStyle.Width)

                    ' The room above the line is for the cap of the end at the top (the end cap of a
                    ' line drawn upward).
                    LineFill.Bounds.Y = SpecialFunctions.Minimum(linePoints.Y1, linePoints.Y2) - If(linePoints.Y1 <= linePoints.Y2, ArrowSfla, ArrowSflb).CapLength * CapScale - 0.5
                    LineFill.Bounds.Height = Math.Abs(linePoints.Y2 - linePoints.Y1) + (ArrowSfla.CapLength + ArrowSflb.CapLength) * CapScale + 1
                    If ArrowSfl.CapWidth <> 0 Then
                        LineFill.Bounds.X = SpecialFunctions.Minimum(linePoints.X1, linePoints.X2) - SpecialFunctions.Maximum(ArrowSfla.CapWidth, ArrowSflb.CapWidth) / 2 * CapScale - 0.5
                        LineFill.Bounds.Width = SpecialFunctions.Maximum(ArrowSfla.CapWidth, ArrowSflb.CapWidth) * CapScale + 1
                    Else
                        LineFill.Bounds.X = SpecialFunctions.Minimum(linePoints.X1, linePoints.X2) - CapScale / 2 - 0.5
                        LineFill.Bounds.Width = CapScale + 1
                    End If
                Case 3
                    ' A horizontal line (a vertical box plot's fence or median) keeps the fill's angle,
                    ' so a gradient runs along it as along a vertical one.
                    If linePoints.BY1 <> linePoints.BY2 Then LineFill.Angle += 90
                    Dim ArrowSfla As PenCapAdjStructure
                    Dim ArrowSflb As PenCapAdjStructure
                    Dim ArrowSfl As PenCapAdjStructure
                    Dim M As Single
                    ApplyArrowCapPreset(LineStyle.BeginArrow, ArrowSfla, LineStyle.Width)
                    ApplyArrowCapPreset(LineStyle.EndArrow, ArrowSflb, LineStyle.Width)
                    If ArrowSfla.CapWidth >= ArrowSflb.CapWidth Then
                        ArrowSfl = AppHelpers.DeepClone(ArrowSfla)

                    Else
                        ArrowSfl = AppHelpers.DeepClone(ArrowSflb)

                    End If
                    CapScale = GetArrowScale(ArrowSfl.LCType, LineStyle.Width)
                    M = SpecialFunctions.Maximum(ArrowSfla.CapWidth, ArrowSflb.CapWidth)
                    If M <= 0.0 Then M = 1
                    ' The room above the line is for the cap of the end at the top.
                    LineFill.Bounds.Y = SpecialFunctions.Minimum(linePoints.BY1, linePoints.BY2) - If(linePoints.BY1 <= linePoints.BY2, ArrowSfla, ArrowSflb).CapLength * CapScale - 0.5
                    LineFill.Bounds.Height = Math.Abs(linePoints.BY2 - linePoints.BY1) + (ArrowSfla.CapLength + ArrowSflb.CapLength) * CapScale + 1
                    LineFill.Bounds.X = SpecialFunctions.Minimum(linePoints.BX1, linePoints.BX2) - M / 2 * CapScale - 0.5
                    LineFill.Bounds.Width = Math.Abs(linePoints.BX2 - linePoints.BX1) + M * CapScale + 1.0
                Case 2
                    ' A falling line (y growing with x on the page) turns the gradient the other way,
                    ' so it runs along the line as it does on a rising one.
                    If (linePoints.Y2 - linePoints.Y1) * (linePoints.X2 - linePoints.X1) > 0 Then LineFill.Angle -= 45 Else LineFill.Angle += 45
                    Dim ArrowSfla As PenCapAdjStructure
                    Dim ArrowSflb As PenCapAdjStructure
                    Dim MinX, MaxX, MinY, MaxY As Single
                    ApplyArrowCapPreset(LineStyle.BeginArrow, ArrowSfla, LineStyle.Width)
                    ApplyArrowCapPreset(LineStyle.EndArrow, ArrowSflb, LineStyle.Width)
                    ComputeArrowBounds(linePoints.X1, linePoints.Y1, linePoints.X2, linePoints.Y2, LineStyle.Width, ArrowSfla, ArrowSflb, MinX, MaxX, MinY, MaxY)
                    If LineFill.BrushType = 2 And LineFill.GradientType <> 0 Then
                        LineFill.Bounds.Y = MinY
                        LineFill.Bounds.Height = Math.Abs(MinY - MaxY)
                        LineFill.Bounds.X = MinX
                        LineFill.Bounds.Width = Math.Abs(MinX - MaxX)
                    Else
                        LineFill.Bounds.Y = MinY - 0.5
                        LineFill.Bounds.Height = Math.Abs(MaxY - MinY) + 1
                        LineFill.Bounds.X = MinX - 0.5
                        LineFill.Bounds.Width = Math.Abs(MaxX - MinX) + 1
                    End If
                Case 4

            End Select
            PlotHelpers.CreateFillBrush(Alpha, 1, LineFill, TransBrush)
            arrowPen = New Pen(TransBrush, LineStyle.Width)
            PlotHelpers.ApplyLineCap(0, LineStyle.BeginArrow, arrowPen)
            PlotHelpers.ApplyLineCap(1, LineStyle.EndArrow, arrowPen)
            PlotHelpers.ApplyDashPattern(LineStyle.Pattern.PatternChoice, arrowPen)
            TransBrush.Dispose()

        End With
    End Sub


    ''' <summary>
    ''' Finds the point at `distance` from (fromX, fromY) on the line through `to`, on the side
    ''' facing away from `to`, so the segment is extended beyond `from`. A distance of 0 or less
    ''' returns `from` itself.
    ''' </summary>
    Public Sub ComputeTangentPoints(ByVal fromX As Single, ByVal fromY As Single, ByVal toX As Single, ByVal toY As Single, ByVal distance As Single, ByRef outX As Single, ByRef outY As Single)
        If distance <= 0 Then
            outX = fromX
            outY = fromY
            Exit Sub
        End If
        ' For a vertical or horizontal line, only one coordinate moves, by exactly `distance`,
        ' away from `to`.
        If fromX = toX Then
            outX = fromX
            If fromY < toY Then
                outY = fromY - distance

            Else
                outY = fromY + distance

            End If

        ElseIf fromY = toY Then
            outY = fromY
            If fromX < toX Then
                outX = fromX - distance

            Else
                outX = fromX + distance

            End If

        Else
            ' Intersects the circle of radius `distance` around `from` with the line y = Slope·x +
            ' Intercept. Substituting gives (m² + 1)x² + 2(m·b − m·fromY − fromX)x + fromX² + (b −
            ' fromY)² − d² = 0.
            Dim Slope, Intercept, QA, QB, QC, Root1, Root2 As Single
            Slope = (toY - fromY) / (toX - fromX)
            Intercept = fromY - Slope * fromX
            QA = Slope * Slope + 1
            QB = (Slope * Intercept - Slope * fromY - fromX) * 2
            QC = fromX * fromX + fromY * fromY - Intercept * fromY * 2 + Intercept * Intercept - distance * distance
            ProportionIntervals.SolveQuadratic(QA, QB, QC, Root1, Root2)
            ' A root at negative infinity, the Single overload's mark, is treated as "no real
            ' solution". In that case the point is pushed `distance` away from `to` along both axes
            ' at once, so it sits `distance`·√2 from `from`, not `distance`.
            If Root1 = Single.NegativeInfinity Or Root2 = Single.NegativeInfinity Then
                If fromX < toX Then
                    outX = fromX - distance
                Else
                    outX = fromX + distance
                End If
                If fromY < toY Then
                    outY = fromY - distance
                Else
                    outY = fromY + distance
                End If
                Exit Sub
            End If
            ' Keeps the root on the far side of fromX from toX, whatever order SolveQuadratic
            ' returns the roots in. For example, from (0,0), to (3,4) and distance 5 give roots
            ' ±3; x = −3 is kept, so the point is (−3,−4).
            If fromX > toX Then

                If fromX <= Root1 Then
                    outX = Root1

                Else
                    outX = Root2
                End If
            Else
                If fromX >= Root1 Then
                    outX = Root1
                Else
                    outX = Root2
                End If
            End If
            ' The Y value comes from the line equation, so the point stays exactly on the extended
            ' line.
            outY = Intercept + Slope * outX

        End If

    End Sub

    ''' <summary>
    ''' Gives the axis-aligned box around a stroked diagonal line. The stroke width is the larger
    ''' cap ExtraWidth times the pen width, or just the pen width when both ExtraWidth values are 0
    ''' or less. Each end is pushed outward by its cap's ExtraLength times that width, and the box
    ''' is taken over the four corners at half the width on each side.
    ''' </summary>
    Public Sub ComputeArrowBounds(ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal penWidth As Single, ByRef beginCap As PenCapAdjStructure, ByRef endCap As PenCapAdjStructure, ByRef minX As Single, ByRef maxX As Single, ByRef minY As Single, ByRef maxY As Single)
        Dim LineW, StartX, StartY, EndX, EndY As Single
        ' When endCap's ExtraWidth is larger, it is used even if it is negative or zero. Only a
        ' begin-cap value of 0 or less falls back to the plain pen width.
        If beginCap.ExtraWidth >= endCap.ExtraWidth Then
            If beginCap.ExtraWidth <= 0 Then

                LineW = penWidth
            Else
                LineW = beginCap.ExtraWidth * penWidth

            End If
        Else
            LineW = endCap.ExtraWidth * penWidth

        End If
        ' Each end moves away from the other end, so the begin cap extends the line before (x1,y1)
        ' and the end cap extends it past (x2,y2).
        ComputeTangentPoints(x1, y1, x2, y2, beginCap.ExtraLength * LineW, StartX, StartY)
        ComputeTangentPoints(x2, y2, x1, y1, endCap.ExtraLength * LineW, EndX, EndY)

        Dim HalfW As Single = LineW / 2
        Dim AX1, AX2, AY1, AY2, BX1, BX2, BY1, BY2 As Single
        ' For an axis-parallel line, only the cross direction gets HalfW of padding. The length
        ' direction runs exactly between the extended end points.
        If StartX = EndX Then
            AX1 = StartX + HalfW
            AX2 = StartX - HalfW
            AY1 = StartY
            AY2 = EndY
            If AX1 < AX2 Then
                minX = AX1
                maxX = AX2
            Else
                minX = AX2
                maxX = AX1
            End If
            If StartY < EndY Then
                minY = StartY
                maxY = EndY
            Else
                minY = EndY
                maxY = StartY
            End If

        ElseIf StartY = EndY Then
            AY1 = StartY + HalfW
            AY2 = StartY - HalfW
            AX1 = StartX
            AX2 = EndX
            If AY1 < AY2 Then
                minY = AY1
                maxY = AY2
            Else
                minY = AY2
                maxY = AY1
            End If
            If StartX < EndX Then
                minX = StartX
                maxX = EndX
            Else
                minX = EndX
                maxX = StartX
            End If

        Else
            Dim Slope, Intercept, QA, QB, QC, Root1, Root2 As Single
            ' Negative reciprocal of the line's slope, so this line runs perpendicular to the
            ' stroke through each end point. Its intersections with a circle of radius HalfW are
            ' the stroke's corners at that end.
            Slope = (EndX - StartX) / (StartY - EndY)
            Intercept = StartY - Slope * StartX
            QA = Slope * Slope + 1
            QB = 2 * (Slope * Intercept - StartY * Slope - StartX)
            QC = StartX * StartX + StartY * StartY - 2 * StartY * Intercept + Intercept * Intercept - HalfW * HalfW

            ProportionIntervals.SolveQuadratic(QA, QB, QC, Root1, Root2)
            ' When no real corner points are found, the end point itself stands in for both
            ' corners, so the box still includes that end.
            If Root1 <> Single.NegativeInfinity And Root2 <> Single.NegativeInfinity Then
                AX1 = Root1
                AY1 = Intercept + Slope * AX1
                AX2 = Root2
                AY2 = Intercept + Slope * AX2
            Else
                AX1 = StartX
                AX2 = StartX
                AY1 = StartY
                AY2 = StartY
            End If

            Intercept = EndY - Slope * EndX
            QA = Slope * Slope + 1
            QB = 2 * (Slope * Intercept - EndY * Slope - EndX)
            QC = EndX * EndX + EndY * EndY - 2 * EndY * Intercept + Intercept * Intercept - HalfW * HalfW

            ProportionIntervals.SolveQuadratic(QA, QB, QC, Root1, Root2)
            If Root1 <> Single.NegativeInfinity And Root2 <> Single.NegativeInfinity Then
                BX1 = Root1
                BY1 = Intercept + Slope * BX1
                BX2 = Root2
                BY2 = Intercept + Slope * BX2
            Else
                BX1 = EndX
                BX2 = EndX
                BY1 = EndY
                BY2 = EndY
            End If

            ' The box spans all four corners. For example, a 45° stroke of width 2 from (0,0) to
            ' (4,4) has corners about ±0.71 off each end, giving x and y from about −0.71 to 4.71.
            minX = SpecialFunctions.Minimum(AX1, AX2, BX1, BX2)
            minY = SpecialFunctions.Minimum(AY1, AY2, BY1, BY2)
            maxX = SpecialFunctions.Maximum(AX1, AX2, BX1, BX2)
            maxY = SpecialFunctions.Maximum(AY1, AY2, BY1, BY2)

        End If

    End Sub

    ''' <summary>
    ''' Copies preset values into cap. The argument order (extraWidth before extraLength) differs
    ''' from the field order, so the preset rows in ApplyArrowCapPreset read as kind, width, length,
    ''' ExtraWidth, ExtraLength.
    ''' </summary>
    Public Sub SetCapValues(ByVal capType As Integer, ByVal capWidth As Single, ByVal capLength As Single, ByVal extraWidth As Single, ByVal extraLength As Single, ByRef cap As PenCapAdjStructure)
        cap.CapWidth = capWidth
        cap.CapLength = capLength
        cap.LCType = capType
        cap.ExtraLength = extraLength
        cap.ExtraWidth = extraWidth
    End Sub
    Public Sub PaintFill(ByRef gr As System.Drawing.Graphics, ByRef fill As FillStructure, ByRef area As System.Drawing.RectangleF)
    End Sub
    ''' <summary>
    ''' Maps an index to a one-character label: 1 to 9 give "1" to "9", 10 to 35 give "A" to "Z",
    ''' and 36 to 61 give "a" to "z". For example, 10 gives "A" and 36 gives "a".
    ''' </summary>
    Public Function IndexToString(ByVal index As Integer) As String

        Select Case index
            Case 1 To 9
                IndexToString = Chr(index + 48)
            Case 10 To 35
                IndexToString = Chr(index + 55)
            Case 36 To 61
                IndexToString = Chr(index + 61)
            Case Else
                ' Outside 1 to 61 the number is returned as decimal text, for example 0 gives "0"
                ' and 62 gives "62". These labels can therefore be longer than one character.
                IndexToString = CStr(index)

        End Select

    End Function


End Module
End Namespace
