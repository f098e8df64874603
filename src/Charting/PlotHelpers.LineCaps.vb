' Turns a numeric cap-style code into a start or end cap on a GDI+ pen, so chart lines can end in
' open chevrons, flat bars, filled arrows, squares or dots. ApplyLineCap creates one GraphicsPath
' per call and fills it with the geometry chosen by capStyle. It wraps that geometry in a
' CustomLineCap or AdjustableArrowCap and assigns it to the pen's start cap when capEnd is 0,
' otherwise to its end cap. Three codes use built-in LineCap anchors instead and leave the path
' empty. Codes come in runs of four or five sizes between 1.5 and 7.5, and any code outside 1 to
' 40 leaves the pen unchanged.
Imports System.Drawing.Drawing2D

Namespace Charting
    Partial Module PlotHelpers

        ''' <summary>
        ''' capEnd picks the end: 0 sets the start cap and every other value sets the end cap.
        ''' capStyle is matched against 0 to 40. The pen is changed in place through its cap
        ''' properties, and only the chosen end is touched, so two calls with capEnd 0 and 1 set the
        ''' two ends independently. Custom cap coordinates are in GDI+ cap space, which scales with
        ''' the pen's width, so a size of 3 means three pen widths rather than three pixels.
        ''' </summary>
        Public Sub ApplyLineCap(ByVal capEnd As Integer, ByVal capStyle As Integer, ByRef targetPen As System.Drawing.Pen)
            ' Scratch geometry for whichever case runs. Only one case runs per call, so the path
            ' never collects figures from two styles.
            Dim path As GraphicsPath

            ' Winding only affects the filled square and circle caps. Each of those adds a single
            ' closed figure that does not cross itself, so the filled area is the same as it would
            ' be under the alternate mode.
            path = New GraphicsPath(FillMode.Winding)

            ' The Try/Finally releases the path even when building a cap or assigning it to the
            ' pen throws.
            Try

                ' Ranges: 1–15 are open chevrons in three widths, 16, 31 and 36 are built-in
                ' anchors, 17–25 are filled adjustable arrows, 26–30 are flat bars, 32–35 are
                ' filled squares and 37–40 are filled circles.
                Select Case capStyle

                    ' Code 0 leaves the pen as it is, including any cap set on it earlier.
                    Case 0 '  Keine

                    ' Right-angled chevron. The origin is where the line ends, and both wing tips
                    ' sit at negative y, so they trail back from that point at 45 degrees.
                    Case 1

                        ' With size 1.5 the tips land at (-1.5,-1.5) and (1.5,-1.5), giving a
                        ' chevron 3 units wide and 1.5 deep.
                        Dim size As Single = 1.5


                        ' Both lines start at the origin, so GDI+ joins them into one open figure:
                        ' out to the left tip, back to the origin, then out to the right tip.
                        path.AddLine(0, 0, -size, -size)
                        path.AddLine(0, 0, size, -size)

                        ' Passing Nothing as the fill path and the geometry as the stroke path
                        ' draws an outlined, open chevron instead of a filled triangle. The Using
                        ' block disposes this cap object after it has been assigned to the pen.
                        Using CLCap1 As New System.Drawing.Drawing2D.CustomLineCap(Nothing, path)

                            ' capEnd 0 chooses the start. A value of 1, -1 or anything else falls
                            ' to Case Else and chooses the end.
                            Select Case capEnd

                                Case 0
                                    targetPen.CustomStartCap = CLCap1
                                Case Else
                                    targetPen.CustomEndCap = CLCap1
                            End Select

                        End Using

                    Case 2

                        ' Size 3 moves the tips to (-3,-3) and (3,-3), giving a chevron 6 wide and
                        ' 3 deep.
                        Dim size As Single = 3.0F

                        path.AddLine(0, 0, -size, -size)
                        path.AddLine(0, 0, size, -size)

                        Using CLCap1 As New System.Drawing.Drawing2D.CustomLineCap(Nothing, path)

                            Select Case capEnd

                                Case 0
                                    targetPen.CustomStartCap = CLCap1
                                Case Else
                                    targetPen.CustomEndCap = CLCap1
                            End Select

                        End Using

                    Case 3

                        ' Size 4.5 gives tips at (±4.5,-4.5), a chevron 9 wide.
                        Dim size As Single = 4.5F

                        path.AddLine(0, 0, -size, -size)
                        path.AddLine(0, 0, size, -size)

                        Using CLCap1 As New System.Drawing.Drawing2D.CustomLineCap(Nothing, path)

                            Select Case capEnd

                                Case 0
                                    targetPen.CustomStartCap = CLCap1
                                Case Else
                                    targetPen.CustomEndCap = CLCap1
                            End Select

                        End Using

                    Case 4

                        ' Size 6 gives tips at (±6,-6), a chevron 12 wide.
                        Dim size As Single = 6.0F

                        path.AddLine(0, 0, -size, -size)
                        path.AddLine(0, 0, size, -size)

                        Using CLCap1 As New System.Drawing.Drawing2D.CustomLineCap(Nothing, path)

                            Select Case capEnd

                                Case 0
                                    targetPen.CustomStartCap = CLCap1
                                Case Else
                                    targetPen.CustomEndCap = CLCap1
                            End Select

                        End Using

                    Case 5

                        ' Size 7.5 gives tips at (±7.5,-7.5), a chevron 15 wide.
                        Dim size As Single = 7.5F

                        path.AddLine(0, 0, -size, -size)
                        path.AddLine(0, 0, size, -size)

                        Using CLCap1 As New System.Drawing.Drawing2D.CustomLineCap(Nothing, path)

                            Select Case capEnd

                                Case 0
                                    targetPen.CustomStartCap = CLCap1
                                Case Else
                                    targetPen.CustomEndCap = CLCap1
                            End Select

                        End Using

                    ' Narrow chevron. The half-width is size/2, so the sides are steeper than 45
                    ' degrees.
                    Case 6

                        Dim size As Single = 1.5F

                        ' With size 1.5 the tips are at (-0.75,-1.5) and (0.75,-1.5), so the shape
                        ' is as wide as it is deep.
                        path.AddLine(0, 0, -size / 2, -size)
                        path.AddLine(0, 0, size / 2, -size)

                        Using CLCap1 As New System.Drawing.Drawing2D.CustomLineCap(Nothing, path)

                            Select Case capEnd

                                Case 0
                                    targetPen.CustomStartCap = CLCap1
                                Case Else
                                    targetPen.CustomEndCap = CLCap1
                            End Select
                        End Using

                    Case 7

                        Dim size As Single = 3.0F

                        ' Size 3 gives tips at (±1.5,-3).
                        path.AddLine(0, 0, -size / 2, -size)
                        path.AddLine(0, 0, size / 2, -size)

                        Using CLCap1 As New System.Drawing.Drawing2D.CustomLineCap(Nothing, path)

                            Select Case capEnd

                                Case 0
                                    targetPen.CustomStartCap = CLCap1
                                Case Else
                                    targetPen.CustomEndCap = CLCap1
                            End Select

                        End Using

                    Case 8

                        Dim size As Single = 4.5F

                        ' Size 4.5 gives tips at (±2.25,-4.5).
                        path.AddLine(0, 0, -size / 2, -size)
                        path.AddLine(0, 0, size / 2, -size)

                        Using CLCap1 As New System.Drawing.Drawing2D.CustomLineCap(Nothing, path)

                            Select Case capEnd

                                Case 0
                                    targetPen.CustomStartCap = CLCap1
                                Case Else
                                    targetPen.CustomEndCap = CLCap1
                            End Select

                        End Using

                    Case 9

                        Dim size As Single = 6.0F

                        ' Size 6 gives tips at (±3,-6).
                        path.AddLine(0, 0, -size / 2, -size)
                        path.AddLine(0, 0, size / 2, -size)

                        Using CLCap1 As New System.Drawing.Drawing2D.CustomLineCap(Nothing, path)

                            Select Case capEnd

                                Case 0
                                    targetPen.CustomStartCap = CLCap1
                                Case Else
                                    targetPen.CustomEndCap = CLCap1
                            End Select

                        End Using

                    Case 10

                        Dim size As Single = 7.5F

                        ' Size 7.5 gives tips at (±3.75,-7.5).
                        path.AddLine(0, 0, -size / 2, -size)
                        path.AddLine(0, 0, size / 2, -size)

                        Using CLCap1 As New System.Drawing.Drawing2D.CustomLineCap(Nothing, path)

                            Select Case capEnd

                                Case 0
                                    targetPen.CustomStartCap = CLCap1
                                Case Else
                                    targetPen.CustomEndCap = CLCap1
                            End Select

                        End Using


                    ' Narrowest chevron. The half-width is size/3, so the width is two thirds of
                    ' the depth.
                    Case 11

                        Dim size As Single = 1.5F

                        ' With size 1.5 the tips are at (-0.5,-1.5) and (0.5,-1.5).
                        path.AddLine(0, 0, -size / 3, -size)
                        path.AddLine(0, 0, size / 3, -size)

                        Using CLCap1 As New System.Drawing.Drawing2D.CustomLineCap(Nothing, path)

                            Select Case capEnd

                                Case 0
                                    targetPen.CustomStartCap = CLCap1
                                Case Else
                                    targetPen.CustomEndCap = CLCap1
                            End Select

                        End Using

                    Case 12

                        Dim size As Single = 3.0F

                        ' Size 3 gives tips at (±1,-3).
                        path.AddLine(0, 0, -size / 3, -size)
                        path.AddLine(0, 0, size / 3, -size)

                        Using CLCap1 As New System.Drawing.Drawing2D.CustomLineCap(Nothing, path)

                            Select Case capEnd

                                Case 0
                                    targetPen.CustomStartCap = CLCap1
                                Case Else
                                    targetPen.CustomEndCap = CLCap1
                            End Select

                        End Using

                    Case 13

                        Dim size As Single = 4.5F

                        ' Size 4.5 gives tips at (±1.5,-4.5).
                        path.AddLine(0, 0, -size / 3, -size)
                        path.AddLine(0, 0, size / 3, -size)

                        Using CLCap1 As New System.Drawing.Drawing2D.CustomLineCap(Nothing, path)

                            Select Case capEnd

                                Case 0
                                    targetPen.CustomStartCap = CLCap1
                                Case Else
                                    targetPen.CustomEndCap = CLCap1
                            End Select

                        End Using


                    Case 14

                        Dim size As Single = 6.0F

                        ' Size 6 gives tips at (±2,-6).
                        path.AddLine(0, 0, -size / 3, -size)
                        path.AddLine(0, 0, size / 3, -size)

                        Using CLCap1 As New System.Drawing.Drawing2D.CustomLineCap(Nothing, path)

                            Select Case capEnd

                                Case 0
                                    targetPen.CustomStartCap = CLCap1
                                Case Else
                                    targetPen.CustomEndCap = CLCap1
                            End Select

                        End Using

                    Case 15

                        Dim size As Single = 7.5F


                        ' Size 7.5 gives tips at (±2.5,-7.5).
                        path.AddLine(0, 0, -size / 3, -size)
                        path.AddLine(0, 0, size / 3, -size)

                        Using CLCap1 As New System.Drawing.Drawing2D.CustomLineCap(Nothing, path)

                            Select Case capEnd

                                Case 0
                                    targetPen.CustomStartCap = CLCap1
                                Case Else
                                    targetPen.CustomEndCap = CLCap1
                            End Select

                        End Using

                    ' Built-in arrow anchor, set through StartCap or EndCap rather than the custom
                    ' cap properties. The path stays empty and is only disposed, and this code has
                    ' no size variants.
                    Case 16

                        Select Case capEnd

                            Case 0
                                targetPen.StartCap = LineCap.ArrowAnchor
                            Case Else
                                targetPen.EndCap = LineCap.ArrowAnchor
                        End Select

                    Case 17

                        ' Filled arrowhead built by AdjustableArrowCap from width, height and a
                        ' filled flag. Codes 17 to 20 keep width equal to height, stepping 3, 4.5,
                        ' 6 and 7.5. These sizes are in the same pen-width units as the custom
                        ' caps.
                        Using ALC As New AdjustableArrowCap(3, 3, True)

                            Select Case capEnd

                                Case 0
                                    targetPen.CustomStartCap = ALC
                                Case Else
                                    targetPen.CustomEndCap = ALC
                            End Select

                        End Using

                    Case 18

                        ' Width and height of 4.5 give a filled arrow half again as large as code
                        ' 17.
                        Using ALC As New AdjustableArrowCap(4.5, 4.5, True)

                            Select Case capEnd

                                Case 0
                                    targetPen.CustomStartCap = ALC
                                Case Else
                                    targetPen.CustomEndCap = ALC
                            End Select

                        End Using

                    Case 19

                        ' Width and height of 6.
                        Using ALC As New AdjustableArrowCap(6, 6, True)

                            Select Case capEnd

                                Case 0
                                    targetPen.CustomStartCap = ALC
                                Case Else
                                    targetPen.CustomEndCap = ALC
                            End Select

                        End Using

                    Case 20

                        ' Width and height of 7.5, the largest equal-sided arrow.
                        Using ALC As New AdjustableArrowCap(7.5, 7.5, True)

                            Select Case capEnd

                                Case 0
                                    targetPen.CustomStartCap = ALC
                                Case Else
                                    targetPen.CustomEndCap = ALC
                            End Select

                        End Using

                    Case 21

                        ' Slimmer filled arrows: the width is size/1.5 while the height is size.
                        ' This run starts at 2, not 1.5, so its width is about 1.33 and its height
                        ' 2.
                        Dim size As Single = 2.0

                        ' The division is done in floating point, so a size that is not a multiple
                        ' of 1.5 gives a fractional width instead of being rounded.
                        Using ALC As New AdjustableArrowCap(size / 1.5, size, True)

                            Select Case capEnd

                                Case 0
                                    targetPen.CustomStartCap = ALC
                                Case Else
                                    targetPen.CustomEndCap = ALC
                            End Select

                        End Using

                    Case 22

                        Dim size As Single = 3.0

                        ' Size 3 gives width 3/1.5 = 2 and height 3.
                        Using ALC As New AdjustableArrowCap(size / 1.5, size, True)

                            Select Case capEnd

                                Case 0
                                    targetPen.CustomStartCap = ALC
                                Case Else
                                    targetPen.CustomEndCap = ALC
                            End Select

                        End Using

                    Case 23

                        Dim size As Single = 4.5

                        ' Size 4.5 gives width 3 and height 4.5.
                        Using ALC As New AdjustableArrowCap(size / 1.5, size, True)

                            Select Case capEnd

                                Case 0
                                    targetPen.CustomStartCap = ALC
                                Case Else
                                    targetPen.CustomEndCap = ALC
                            End Select

                        End Using

                    Case 24

                        Dim size As Single = 6.0

                        ' Size 6 gives width 4 and height 6.
                        Using ALC As New AdjustableArrowCap(size / 1.5, size, True)

                            Select Case capEnd

                                Case 0
                                    targetPen.CustomStartCap = ALC
                                Case Else
                                    targetPen.CustomEndCap = ALC
                            End Select

                        End Using

                    Case 25

                        Dim size As Single = 7.5

                        ' Size 7.5 gives width 5 and height 7.5.
                        Using ALC As New AdjustableArrowCap(size / 1.5, size, True)

                            Select Case capEnd

                                Case 0
                                    targetPen.CustomStartCap = ALC
                                Case Else
                                    targetPen.CustomEndCap = ALC
                            End Select

                        End Using

                    ' Flat bar. Both strokes lie on y = 0 and run out from the origin, forming one
                    ' segment across the line's end from (-size,0) to (size,0).
                    Case 26

                        Dim size As Single = 1.5

                        ' With size 1.5 the bar spans -1.5 to 1.5, so it is 3 units long. It is
                        ' stroke-only, like the chevrons.
                        path.AddLine(0, 0, -size, 0)
                        path.AddLine(0, 0, size, 0)

                        Using CLCap1 As New System.Drawing.Drawing2D.CustomLineCap(Nothing, path)

                            Select Case capEnd

                                Case 0
                                    targetPen.CustomStartCap = CLCap1
                                Case Else
                                    targetPen.CustomEndCap = CLCap1
                            End Select
                        End Using

                    Case 27

                        Dim size As Single = 3.0

                        ' Size 3 gives a bar 6 long.
                        path.AddLine(0, 0, -size, 0)
                        path.AddLine(0, 0, size, 0)

                        Using CLCap1 As New System.Drawing.Drawing2D.CustomLineCap(Nothing, path)

                            Select Case capEnd

                                Case 0
                                    targetPen.CustomStartCap = CLCap1
                                Case Else
                                    targetPen.CustomEndCap = CLCap1
                            End Select
                        End Using

                    Case 28

                        Dim size As Single = 4.5

                        ' Size 4.5 gives a bar 9 long.
                        path.AddLine(0, 0, -size, 0)
                        path.AddLine(0, 0, size, 0)

                        Using CLCap1 As New System.Drawing.Drawing2D.CustomLineCap(Nothing, path)

                            Select Case capEnd

                                Case 0
                                    targetPen.CustomStartCap = CLCap1
                                Case Else
                                    targetPen.CustomEndCap = CLCap1
                            End Select
                        End Using

                    Case 29

                        Dim size As Single = 6.0

                        ' Size 6 gives a bar 12 long.
                        path.AddLine(0, 0, -size, 0)
                        path.AddLine(0, 0, size, 0)

                        Using CLCap1 As New System.Drawing.Drawing2D.CustomLineCap(Nothing, path)

                            Select Case capEnd

                                Case 0
                                    targetPen.CustomStartCap = CLCap1
                                Case Else
                                    targetPen.CustomEndCap = CLCap1
                            End Select
                        End Using

                    Case 30

                        Dim size As Single = 7.5

                        ' Size 7.5 gives a bar 15 long.
                        path.AddLine(0, 0, -size, 0)
                        path.AddLine(0, 0, size, 0)

                        Using CLCap1 As New System.Drawing.Drawing2D.CustomLineCap(Nothing, path)

                            Select Case capEnd

                                Case 0
                                    targetPen.CustomStartCap = CLCap1
                                Case Else
                                    targetPen.CustomEndCap = CLCap1
                            End Select
                        End Using

                    ' Built-in square anchor. Like code 16, it leaves the path empty.
                    Case 31

                        Select Case capEnd

                            Case 0
                                targetPen.StartCap = LineCap.SquareAnchor
                            Case Else
                                targetPen.EndCap = LineCap.SquareAnchor
                        End Select

                    ' Filled square. The rectangle is centred on the origin, so it straddles the
                    ' line's end instead of sitting beyond it.
                    Case 32

                        Dim size As Single = 3

                        ' With size 3 the corner is at (-1.5,-1.5) and each side is 3, so the
                        ' square spans -1.5 to 1.5 on both axes.
                        Dim rect As RectangleF = New RectangleF(-size / 2, -size / 2, size, size)
                        path.AddRectangle(rect)

                        ' Here the geometry is the fill path and the stroke path is Nothing, so
                        ' the shape is drawn solid. This is the reverse of the chevron and bar
                        ' cases.
                        Using CLCap1 As New System.Drawing.Drawing2D.CustomLineCap(path, Nothing)

                            Select Case capEnd

                                Case 0
                                    targetPen.CustomStartCap = CLCap1
                                Case Else
                                    targetPen.CustomEndCap = CLCap1
                            End Select
                        End Using

                    Case 33
                        Dim size As Single = 4.5

                        ' Size 4.5 puts the corner at (-2.25,-2.25) with side 4.5.
                        Dim rect As RectangleF = New RectangleF(-size / 2, -size / 2, size, size)
                        path.AddRectangle(rect)

                        Using CLCap1 As New System.Drawing.Drawing2D.CustomLineCap(path, Nothing)

                            Select Case capEnd

                                Case 0
                                    targetPen.CustomStartCap = CLCap1
                                Case Else
                                    targetPen.CustomEndCap = CLCap1
                            End Select
                        End Using

                    Case 34
                        Dim size As Single = 6.0

                        ' Size 6 puts the corner at (-3,-3) with side 6.
                        Dim rect As RectangleF = New RectangleF(-size / 2, -size / 2, size, size)
                        path.AddRectangle(rect)

                        Using CLCap1 As New System.Drawing.Drawing2D.CustomLineCap(path, Nothing)

                            Select Case capEnd

                                Case 0
                                    targetPen.CustomStartCap = CLCap1
                                Case Else
                                    targetPen.CustomEndCap = CLCap1
                            End Select
                        End Using

                    Case 35

                        Dim size As Single = 7.5

                        ' Size 7.5 puts the corner at (-3.75,-3.75) with side 7.5.
                        Dim rect As RectangleF = New RectangleF(-size / 2, -size / 2, size, size)
                        path.AddRectangle(rect)

                        Using CLCap1 As New System.Drawing.Drawing2D.CustomLineCap(path, Nothing)

                            Select Case capEnd

                                Case 0
                                    targetPen.CustomStartCap = CLCap1
                                Case Else
                                    targetPen.CustomEndCap = CLCap1
                            End Select
                        End Using

                    ' Built-in round anchor. Like codes 16 and 31, it leaves the path empty.
                    Case 36

                        Select Case capEnd

                            Case 0
                                targetPen.StartCap = LineCap.RoundAnchor
                            Case Else
                                targetPen.EndCap = LineCap.RoundAnchor
                        End Select

                    ' Filled circle. AddEllipse gets equal width and height, and its bounding box
                    ' is centred on the origin.
                    Case 37

                        Dim size As Single = 3.0

                        ' With size 3 the bounding box runs from (-1.5,-1.5) to (1.5,1.5), so the
                        ' radius is 1.5.
                        path.AddEllipse(-size / 2, -size / 2, size, size)

                        ' As with the squares, the circle is the fill path only, so it is drawn
                        ' solid with no outline.
                        Using CLCap1 As New System.Drawing.Drawing2D.CustomLineCap(path, Nothing)

                            Select Case capEnd

                                Case 0
                                    targetPen.CustomStartCap = CLCap1
                                Case Else
                                    targetPen.CustomEndCap = CLCap1
                            End Select
                        End Using

                    Case 38

                        Dim size As Single = 4.5

                        ' Size 4.5 gives a circle of radius 2.25.
                        path.AddEllipse(-size / 2, -size / 2, size, size)

                        Using CLCap1 As New System.Drawing.Drawing2D.CustomLineCap(path, Nothing)

                            Select Case capEnd

                                Case 0
                                    targetPen.CustomStartCap = CLCap1
                                Case Else
                                    targetPen.CustomEndCap = CLCap1
                            End Select
                        End Using

                    Case 39

                        Dim size As Single = 6.0

                        ' Size 6 gives a circle of radius 3.
                        path.AddEllipse(-size / 2, -size / 2, size, size)

                        Using CLCap1 As New System.Drawing.Drawing2D.CustomLineCap(path, Nothing)

                            Select Case capEnd

                                Case 0
                                    targetPen.CustomStartCap = CLCap1
                                Case Else
                                    targetPen.CustomEndCap = CLCap1
                            End Select
                        End Using

                    Case 40

                        Dim size As Single = 7.5

                        ' Size 7.5 gives a circle of radius 3.75, the largest dot.
                        path.AddEllipse(-size / 2, -size / 2, size, size)

                        Using CLCap1 As New System.Drawing.Drawing2D.CustomLineCap(path, Nothing)

                            Select Case capEnd

                                Case 0
                                    targetPen.CustomStartCap = CLCap1
                                Case Else
                                    targetPen.CustomEndCap = CLCap1
                            End Select
                        End Using

                End Select

            Finally

                ' path is assigned before the Try, so it is disposed on every exit. That includes
                ' the built-in anchor codes, code 0, values outside 0 to 40, and exceptions.
                If path IsNot Nothing Then path.Dispose()

            End Try

        End Sub

    End Module
End Namespace
