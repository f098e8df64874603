' Clips an integer line segment to an axis-aligned box by finding where it crosses the box edges.
' It moves the selected list box rows up, down, to the top or to the bottom, and keeps a parallel
' order array in step. It builds fill brushes from a fill description, using either a given alpha
' or one derived from a transparency percentage. It also converts between integer option codes and
' the checked state of check boxes plus the enabled state of panels. ClipSegmentIntersections
' depends on IntersectLines, which reports a crossing only when it lies within both segments'
' ranges. The module holds no state, and results come back through ByRef arguments; for a pair of
' boxes, the Apply routines and the Derive routines share a code of 1 for the first box alone, 2
' for the second alone and 3 for both.
Imports Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6
Imports System.Math

Namespace Charting
Partial Module PlotHelpers


    ''' <summary>
    ''' Results go to visible (1 or 0) and to the clipped endpoints clipX1 to clipY2. These are
    ''' ByRef and are written only on the paths that set them. The box corners may come in either
    ''' order.
    ''' </summary>
    Public Sub ClipSegmentIntersections(ByVal x1 As Integer, _
                                       ByVal y1 As Integer, _
                                       ByVal x2 As Integer, _
                                       ByVal y2 As Integer, _
                                       ByVal boxX1 As Integer, _
                                       ByVal boxY1 As Integer, _
                                       ByVal boxX2 As Integer, _
                                       ByVal boxY2 As Integer, _
                                       ByRef visible As Integer, _
                                       ByRef clipX1 As Integer, _
                                       ByRef clipY1 As Integer, _
                                       ByRef clipX2 As Integer, _
                                       ByRef clipY2 As Integer)

     
        ' Indices 1 to 4 are used, one per box edge, and index 0 stays unused.
        Dim hits(4) As Integer
        Dim xMax, yMax, xMin, yMin As Integer
        Dim firstInside, secondInside As Boolean
        Dim hitX(4) As Double
        Dim hitY(4) As Double

        ' Taking min and max makes the inside test independent of which corner the caller passes
        ' first. IntersectLines is still given the raw corners and orders each segment's range
        ' itself.
        xMin = SpecialFunctions.Minimum(boxX1, boxX2)
        xMax = SpecialFunctions.Maximum(boxX1, boxX2)
        yMin = SpecialFunctions.Minimum(boxY1, boxY2)
        yMax = SpecialFunctions.Maximum(boxY1, boxY2)

        ' Bounds are inclusive, so an endpoint lying on an edge counts as inside; with a box of 0
        ' to 10 on both axes, the point (10, 4) is inside.
        firstInside = ((xMin <= x1) And (x1 <= xMax)) And ((yMin <= y1) And (y1 <= yMax))
        secondInside = ((xMin <= x2) And (x2 <= xMax)) And ((yMin <= y2) And (y2 <= yMax))

        ' Nothing to cut, so the segment is returned as given.
        If (firstInside And secondInside) Then
            clipX1 = x1
            clipX2 = x2
            clipY1 = y1
            clipY2 = y2
            visible = 1
            Exit Sub
        End If

        ' With both ends outside, the segment is visible only when exactly two edge crossings are
        ' found. A corner, where two edges cross, counts once. A count of 0 or 1 gives visible 0.
        If ((firstInside = False) And (secondInside = False)) Then
            Dim hitCount As Integer = 0
            ' Edges 1 and 2 are the vertical sides at boxX1 and boxX2, and 3 and 4 the horizontal
            ' sides at boxY1 and boxY2. The crossing nearer (x1, y1) becomes the start of the clip.
            For edge = 1 To 4
                Select Case edge
                    Case 1
                        IntersectLines(x1, y1, x2, y2, boxX1, boxY1, boxX1, boxY2, hits(edge), hitX(edge), hitY(edge))
                    Case 2
                        IntersectLines(x1, y1, x2, y2, boxX2, boxY1, boxX2, boxY2, hits(edge), hitX(edge), hitY(edge))
                    Case 3
                        IntersectLines(x1, y1, x2, y2, boxX1, boxY1, boxX2, boxY1, hits(edge), hitX(edge), hitY(edge))
                    Case 4
                        IntersectLines(x1, y1, x2, y2, boxX1, boxY2, boxX2, boxY2, hits(edge), hitX(edge), hitY(edge))
                End Select
                ' A hit is skipped when, rounded to integers, it equals the point already stored
                ' as the start, or the point stored as the end once two are stored. This is how a
                ' corner, which is reported by both a vertical and a horizontal edge, counts once.
                If (hits(edge) = 1) AndAlso Not (hitCount >= 1 AndAlso CInt(hitX(edge)) = clipX1 AndAlso CInt(hitY(edge)) = clipY1) AndAlso Not (hitCount = 2 AndAlso CInt(hitX(edge)) = clipX2 AndAlso CInt(hitY(edge)) = clipY2) Then
                    hitCount = hitCount + 1
                    Select Case hitCount
                        Case 1
                            ' clipX1 is an Integer, so assigning the Double hit rounds it the same
                            ' way CInt does in the duplicate test above.
                            clipX1 = hitX(edge)
                            clipY1 = hitY(edge)
                        Case 2
                            clipX2 = hitX(edge)
                            clipY2 = hitY(edge)
                    End Select
                End If
            Next
            ' Take (20, 5) to (0, 5) against a box of 5 to 15 by 0 to 10. Edge 1 stores (5, 5) and
            ' edge 2 stores (15, 5), while the horizontal edges are parallel and give no hit. The
            ' distances from (20, 5) are 15 and 5, so the two points swap and the start becomes
            ' (15, 5).
            If hitCount = 2 AndAlso Math.Abs(clipX2 - x1) + Math.Abs(clipY2 - y1) < Math.Abs(clipX1 - x1) + Math.Abs(clipY1 - y1) Then
                Dim firstX As Integer = clipX1, firstY As Integer = clipY1
                clipX1 = clipX2 : clipY1 = clipY2 : clipX2 = firstX : clipY2 = firstY
            End If

            Select Case hitCount
                Case 2
                    visible = 1
                Case Else
                    visible = 0
            End Select
            Exit Sub
        End If

        'Only one in
        If ((firstInside = True) And (secondInside = False)) Then
            'point 1 in point 2 out
            clipX1 = x1
            clipY1 = y1
            For edge = 1 To 4
                Select Case edge
                    Case 1
                        IntersectLines(x1, y1, x2, y2, boxX1, boxY1, boxX1, boxY2, hits(edge), hitX(edge), hitY(edge))
                    Case 2
                        IntersectLines(x1, y1, x2, y2, boxX2, boxY1, boxX2, boxY2, hits(edge), hitX(edge), hitY(edge))
                    Case 3
                        IntersectLines(x1, y1, x2, y2, boxX1, boxY1, boxX2, boxY1, hits(edge), hitX(edge), hitY(edge))
                    Case 4
                        IntersectLines(x1, y1, x2, y2, boxX1, boxY2, boxX2, boxY2, hits(edge), hitX(edge), hitY(edge))
                End Select
                ' Because the inside test is inclusive, an endpoint on an edge makes
                ' IntersectLines report that endpoint itself. Such a hit is stored, but the loop
                ' goes on and stops at the first crossing that differs from (x1, y1).
                If (hits(edge) = 1) Then
                    clipX2 = hitX(edge)
                    clipY2 = hitY(edge)
                    If ((clipX2 <> x1) Or (clipY2 <> y1)) Then Exit For
                End If
            Next
            visible = 1
            Exit Sub
        End If

        'Only one in
        If ((firstInside = False) And (secondInside = True)) Then
            ' This mirrors the branch above: the inside point (x2, y2) stays as the end, and the
            ' edge search fills in the start.
            clipX2 = x2
            clipY2 = y2
           
            For edge = 1 To 4
                Select Case edge
                    Case 1
                        IntersectLines(x1, y1, x2, y2, boxX1, boxY1, boxX1, boxY2, hits(edge), hitX(edge), hitY(edge))
                    Case 2
                        IntersectLines(x1, y1, x2, y2, boxX2, boxY1, boxX2, boxY2, hits(edge), hitX(edge), hitY(edge))
                    Case 3
                        IntersectLines(x1, y1, x2, y2, boxX1, boxY1, boxX2, boxY1, hits(edge), hitX(edge), hitY(edge))
                    Case 4
                        IntersectLines(x1, y1, x2, y2, boxX1, boxY2, boxX2, boxY2, hits(edge), hitX(edge), hitY(edge))
                End Select
                If (hits(edge) = 1) Then
                    clipX1 = hitX(edge)
                    clipY1 = hitY(edge)
                    If ((clipX1 <> x2) Or (clipY1 <> y2)) Then Exit For

                End If
            Next
            visible = 1
            Exit Sub
        End If

    End Sub


    Public Sub IntersectLines( _
    ByVal x1 As Integer, _
    ByVal y1 As Integer, _
    ByVal x2 As Integer, _
    ByVal y2 As Integer, _
    ByVal x3 As Integer, _
    ByVal y3 As Integer, _
    ByVal x4 As Integer, _
    ByVal y4 As Integer, _
    ByRef found As Integer, _
    ByRef crossX As Double, _
    ByRef crossY As Double)


        ' Each segment is written as a*x + b*y = c, with a = dy and b = -dx, so both lines can be
        ' solved together by Cramer's rule.
        Dim a1 As Double = y2 - y1
        Dim a2 As Double = y4 - y3
        Dim b1 As Double = x1 - x2
        Dim b2 As Double = x3 - x4
        Dim c1 As Double = a1 * x1 + b1 * y1
        Dim c2 As Double = a2 * x3 + b2 * y3


        ' Zero means the lines are parallel or the same line. For (0,0)-(10,10) against
        ' (0,10)-(10,0): a1 = 10, b1 = -10, c1 = 0, a2 = -10, b2 = -10, c2 = -100 and the
        ' determinant is -200, so the crossing is (-1000 / -200, -1000 / -200) = (5, 5).
        Dim determinant As Double = (a1 * b2) - (a2 * b1)

        Select Case determinant
            Case 0
                found = 0
                crossX = 0
                crossY = 0
            Case Else
                found = 1
                crossX = ((b2 * c1) - (b1 * c2)) / determinant
                crossY = ((a1 * c2) - (a2 * c1)) / determinant
        End Select

        ' The crossing of the infinite lines counts only when it lies within the x and y ranges of
        ' both segments, which makes this a segment-to-segment test. The checks are inclusive, so
        ' touching an endpoint counts. On the parallel path the point stays (0, 0) and found is
        ' already 0.
        If (SpecialFunctions.Minimum(x1, x2) > crossX) Then
            found = 0
        End If
        If (crossX > SpecialFunctions.Maximum(x1, x2)) Then
            found = 0
        End If
        If (SpecialFunctions.Minimum(y1, y2) > crossY) Then
            found = 0
        End If
        If (crossY > SpecialFunctions.Maximum(y1, y2)) Then
            found = 0
        End If
        If (SpecialFunctions.Minimum(x3, x4) > crossX) Then
            found = 0
        End If
        If (crossX > SpecialFunctions.Maximum(x3, x4)) Then
            found = 0
        End If
        If (SpecialFunctions.Minimum(y3, y4) > crossY) Then
            found = 0
        End If
        If (crossY > SpecialFunctions.Maximum(y3, y4)) Then
            found = 0
        End If

    End Sub

    ''' <summary>
    ''' order(i) is the key of the item shown at row i and must hold each of 0 to lastIndex once,
    ''' because it indexes itemTexts; rows 0 to lastIndex must exist in listBox. Direction 0 moves
    ''' the selected rows up one, 1 moves them down one, 2 moves them to the top and 3 moves them to
    ''' the bottom. changed reports whether the list was rebuilt.
    ''' </summary>
    Public Sub ReorderListBoxItems(ByVal direction As Integer, _
                                       ByVal lastIndex As Integer, _
                                       ByRef order() As Integer, _
                                       ByRef listBox As Controls.ListBoxNC, _
                                       ByRef changed As Boolean)

        Dim readIndex, checkIndex As Integer
        Dim upIndex, fillIndex1 As Integer
        Dim markIndex1, downIndex, fillIndex2, markIndex2, topIndex, fillIndex3, markIndex3, bottomIndex As Integer

        changed = False


        ' itemTexts is keyed by item, not by row, so the rebuild can fetch each text through the
        ' reordered order array.
        Dim itemTexts(lastIndex) As String
        For readIndex = 0 To lastIndex
            itemTexts(order(readIndex)) = listBox.Items(readIndex).ToString
        Next

        Dim selectedFlags(lastIndex) As Integer

        For checkIndex = 0 To lastIndex
            If (listBox.GetSelected(checkIndex) = True) Then
                selectedFlags(checkIndex) = 1
            End If
        Next

        Select Case direction
            Case 0
                ' If the top row is selected, nothing moves, not even selected rows further down.
                ' Without this check, a selected row 1 would swap with the selected row 0 and
                ' reverse their order.
                If (selectedFlags(0) = 0) Then
                    ' Going in ascending order lets a contiguous selection move as one block.
                    ' Flags 0,1,1,0 become 1,0,1,0 at upIndex 1 and then 1,1,0,0 at upIndex 2,
                    ' with order swapped in step.
                    For upIndex = 1 To lastIndex
                        If (selectedFlags(upIndex) = 1) Then
                            SpecialFunctions.SwapIntValues(order(upIndex), order(upIndex - 1))
                            SpecialFunctions.SwapIntValues(selectedFlags(upIndex), selectedFlags(upIndex - 1))
                        End If
                    Next
                    ' The list is refilled in the new order, and then the selection flags, which
                    ' moved with their rows, are written back row by row. changed is set whenever
                    ' the top row was free, even when no row was selected and nothing moved.
                    listBox.Items.Clear()
                    For fillIndex1 = 0 To lastIndex
                        listBox.Items.Add(itemTexts(order(fillIndex1)))
                    Next
                    For markIndex1 = 0 To lastIndex
                        If (selectedFlags(markIndex1) = 1) Then
                            listBox.SetSelected(markIndex1, True)
                        Else
                            listBox.SetSelected(markIndex1, False)
                        End If
                    Next
                    changed = True
                End If

            Case 1
                If (selectedFlags(lastIndex) = 0) Then
                    ' Going in descending order mirrors the upward pass, so a selected block moves
                    ' down as a whole.
                    For downIndex = (lastIndex - 1) To 0 Step -1
                        If (selectedFlags(downIndex) = 1) Then
                            SpecialFunctions.SwapIntValues(order(downIndex), order(downIndex + 1))
                            SpecialFunctions.SwapIntValues(selectedFlags(downIndex), selectedFlags(downIndex + 1))
                        End If
                    Next
                    listBox.Items.Clear()
                    For fillIndex2 = 0 To lastIndex
                        listBox.Items.Add(itemTexts(order(fillIndex2)))
                    Next
                    For markIndex2 = 0 To lastIndex
                        If (selectedFlags(markIndex2) = 1) Then
                            listBox.SetSelected(markIndex2, True)
                        Else
                            listBox.SetSelected(markIndex2, False)
                        End If
                    Next
                    changed = True
                End If

            Case 2

                If (selectedFlags(0) = 0) Then

                    ' Each pass is one upward step, and passes repeat until row 0 holds a selected
                    ' row, so the gaps between selected rows are kept. Flags 0,0,1,0,1 become
                    ' 0,1,0,1,0 and then 1,0,1,0,0. movedUp stays False only when no row is
                    ' selected, which ends the loop.
                    While selectedFlags(0) = 0

                        Dim movedUp As Boolean = False
                        For topIndex = 1 To lastIndex
                            If (selectedFlags(topIndex) = 1) Then
                                SpecialFunctions.SwapIntValues(order(topIndex), order(topIndex - 1))
                                SpecialFunctions.SwapIntValues(selectedFlags(topIndex), selectedFlags(topIndex - 1))
                                movedUp = True
                            End If
                        Next
                        If Not movedUp Then Exit While
                    End While

                    listBox.Items.Clear()
                    For fillIndex3 = 0 To lastIndex
                        listBox.Items.Add(itemTexts(order(fillIndex3)))
                    Next
                    For markIndex3 = 0 To lastIndex
                        If (selectedFlags(markIndex3) = 1) Then
                            listBox.SetSelected(markIndex3, True)
                        Else
                            listBox.SetSelected(markIndex3, False)
                        End If
                    Next
                    changed = True
                End If

            Case 3
                If (selectedFlags(lastIndex) = 0) Then

                    ' This works like the move-to-top loop, stepping down until the last row is
                    ' selected or until no row is selected.
                    While selectedFlags(lastIndex) = 0

                        Dim movedDown As Boolean = False
                        For bottomIndex = (lastIndex - 1) To 0 Step -1
                            If (selectedFlags(bottomIndex) = 1) Then
                                SpecialFunctions.SwapIntValues(order(bottomIndex), order(bottomIndex + 1))
                                SpecialFunctions.SwapIntValues(selectedFlags(bottomIndex), selectedFlags(bottomIndex + 1))
                                movedDown = True
                            End If
                        Next
                        If Not movedDown Then Exit While
                    End While

                    listBox.Items.Clear()
                    For fillIndex4 = 0 To lastIndex
                        listBox.Items.Add(itemTexts(order(fillIndex4)))
                    Next
                    For markIndex4 = 0 To lastIndex
                        If (selectedFlags(markIndex4) = 1) Then
                            listBox.SetSelected(markIndex4, True)
                        Else
                            listBox.SetSelected(markIndex4, False)
                        End If
                    Next
                    changed = True
                End If
        End Select

    End Sub


    ''' <summary>
    ''' Pushes two stored flags into the controls: each value counts as on when it is nonzero, and
    ''' the panel is enabled when either is on.
    ''' </summary>
    Public Sub SyncTwoCheckBoxesAndPanel(ByRef firstCheckBox As System.Windows.Forms.CheckBox, _
                                       ByRef secondCheckBox As System.Windows.Forms.CheckBox, _
                                       ByRef optionsPanel As System.Windows.Forms.Panel, _
                                       ByRef firstValue As Integer, _
                                       ByRef secondValue As Integer)

        If (firstValue = 0 And secondValue = 0) Then
            optionsPanel.Enabled = False
        Else
            optionsPanel.Enabled = True
        End If
       
        Select Case firstValue
            Case 0
                firstCheckBox.Checked = False
            Case Else
                firstCheckBox.Checked = True
        End Select

        Select Case secondValue
            Case 0
                secondCheckBox.Checked = False
            Case Else
                secondCheckBox.Checked = True
        End Select

    End Sub


    Public Sub ApplyThreeStateSelection(ByRef firstCheckBox As System.Windows.Forms.CheckBox, _
    ByRef secondCheckBox As System.Windows.Forms.CheckBox, _
    ByRef optionsPanel As System.Windows.Forms.Panel, _
    ByRef selection As Integer)


        ' selection is a two-bit code: 1 for the first box, 2 for the second and 3 for both. A
        ' value outside 0 to 3 leaves the controls unchanged.
        Select Case selection
            Case 0
                firstCheckBox.Checked = False
                secondCheckBox.Checked = False
                optionsPanel.Enabled = False
            Case 1
                firstCheckBox.Checked = True
                secondCheckBox.Checked = False
                optionsPanel.Enabled = True
            Case 2
                firstCheckBox.Checked = False
                secondCheckBox.Checked = True
                optionsPanel.Enabled = True
            Case 3
                firstCheckBox.Checked = True
                secondCheckBox.Checked = True
                optionsPanel.Enabled = True

        End Select

    End Sub

    Public Sub ApplyCheckBoxPanelState(ByRef optionCheckBox As System.Windows.Forms.CheckBox, _
    ByRef optionsPanel As System.Windows.Forms.Panel, _
    ByRef value As Integer)

      
        ' Any nonzero value checks the box and enables the panel.
        Select Case value
            Case 0
                optionsPanel.Enabled = False
                optionCheckBox.Checked = False
            Case Else
                optionsPanel.Enabled = True
                optionCheckBox.Checked = True
        End Select

    End Sub


    ''' <summary>
    ''' fill is ByRef, so any change made to it reaches the caller's structure. fillBrush keeps its
    ''' incoming value on any path that does not assign it, such as a color bar with BrushType 0.
    ''' </summary>
    Public Sub CreateFillBrush(ByVal alpha As Integer, _
                                       ByVal gradientValue As Integer, _
                                       ByRef fill As ChartStructures.FillStructure, _
                                       ByRef fillBrush As System.Drawing.Brush)

        ' Color bar fills ignore both alpha and gradientValue.
        If fill.IsColorBar Then

            Select Case fill.BrushType
                Case 1
                    fillBrush = New System.Drawing.SolidBrush(fill.SolidColor)
                Case 2

                    ' The gradient is built with angle 0, and the saved angle is put back
                    ' afterwards so the caller's fill keeps its own angle.
                    Dim savedAngle As Single
                    savedAngle = fill.Angle
                    fill.Angle = 0
                    CreateGradientBrush(fill, fillBrush)
                    fill.Angle = savedAngle
                Case 0

            End Select


        Else

            Select Case fill.BrushType
                Case 1

                    ' Color.FromArgb needs alpha in the range 0 to 255 and throws an
                    ' ArgumentException otherwise.
                    fillBrush = New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(alpha, fill.SolidColor))
                Case 2

                    ' GradientType 0 selects the CreateGradientBrush overload without
                    ' gradientValue, and any other type passes gradientValue on.
                    Select Case fill.GradientType
                        Case 0
                            CreateGradientBrush(alpha, fill, fillBrush)
                        Case Else
                            CreateGradientBrush(alpha, gradientValue, fill, fillBrush)
                    End Select
                Case Else

                    ' Unknown brush types get a brush with alpha 0, so nothing visible is painted
                    ' and the color channel does not show.
                    fillBrush = New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(0, Color.Blue))
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Uses the same branching as CreateFillBrush, but the alpha is computed from a transparency
    ''' percentage.
    ''' </summary>
    Public Sub CreateFillBrushWithOpacity(ByVal gradientValue As Integer, _
                                       ByRef fill As ChartStructures.FillStructure, _
                                       ByVal transparencyPercent As Integer, _
                                       ByRef fillBrush As System.Drawing.Brush)

        
        ' This maps 0 percent to 255 and 100 percent to 0. The Double result is rounded to Integer
        ' with round-half-to-even, so 50 gives 255 - 127.5 = 127.5, stored as 128. Percentages
        ' outside 0 to 100 give an alpha that Color.FromArgb rejects.
        Dim alpha As Integer = 255 - (transparencyPercent * 2.55)

        If fill.IsColorBar Then

            Select Case fill.BrushType
                Case 1
                    fillBrush = New System.Drawing.SolidBrush(fill.SolidColor)
                Case 2

                    Dim savedAngle As Single
                    savedAngle = fill.Angle
                    fill.Angle = 0
                    CreateGradientBrush(fill, fillBrush)
                    fill.Angle = savedAngle
                Case 0

            End Select


        Else

            Select Case fill.BrushType
                Case 1

                    fillBrush = New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(alpha, fill.SolidColor))
                Case 2

                    Select Case fill.GradientType
                        Case 0
                            CreateGradientBrush(alpha, fill, fillBrush)
                        Case Else
                            CreateGradientBrush(alpha, gradientValue, fill, fillBrush)
                    End Select
                Case Else

                    fillBrush = New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(0, Color.Green))
            End Select
        End If
    End Sub


    ''' <summary>
    ''' Returns location moved up and left by the same offset on both axes. The offset works out to
    ''' (size - 1) \ 2 for every size from 1 upward, and to 0 for size 0. For size 9 at (100, 50)
    ''' the offset is 4 and the result is (96, 46), so a 9-pixel square starting there has location
    ''' as its middle pixel. For even sizes, location becomes the first of the two middle pixels.
    ''' </summary>
    Public Function GetCenteredOffset(ByVal size As Integer, _
                                       ByVal location As System.Drawing.Point) As System.Drawing.Point

        Dim result As System.Drawing.Point
        Dim offset As Integer

        Select Case size
            Case 0, 1, 2
                offset = 0
            Case 3, 4
                offset = 1
            Case 5, 6
                offset = 2
            Case 7, 8
                offset = 3
            Case Else

                ' For sizes above 8, an even size such as 10 gives 5 - 1 = 4, and an odd size such
                ' as 11 gives 10 / 2 = 5.
                If SpecialFunctions.IsEvenFlag(size) Then
                    offset = Fix(size / 2) - 1

                Else
                    offset = Fix((size - 1) / 2)
                End If
        End Select
        result.X = location.X - offset
        result.Y = location.Y - offset

        Return result
    End Function

    ''' <summary>
    ''' Works like DeriveIndexFromTwoCheckBoxes, but treats the boxes as exclusive, so selection is
    ''' never 3. When both are checked, priority 0 keeps the first and unchecks the second
    ''' (selection 1), and any other priority keeps the second (selection 2).
    ''' </summary>
    Public Sub DeriveModeFromTwoCheckBoxes(ByVal priority As Integer, _
    ByRef firstCheckBox As System.Windows.Forms.CheckBox, _
    ByRef secondCheckBox As System.Windows.Forms.CheckBox, _
    ByRef optionsPanel As System.Windows.Forms.Panel, _
    ByRef selection As Integer)

        ' The panel state is decided before a box is unchecked below. It still holds afterwards,
        ' because one box always stays checked in that case.
        If (firstCheckBox.Checked = True Or secondCheckBox.Checked = True) Then
            optionsPanel.Enabled = True
        Else
            optionsPanel.Enabled = False
        End If


        If firstCheckBox.Checked = True Then
            If secondCheckBox.Checked = True Then
                Select Case priority
                    Case 0
                        secondCheckBox.Enabled = False
                        secondCheckBox.Checked = False
                        secondCheckBox.Enabled = True
                        selection = 1
                    Case Else
                        firstCheckBox.Enabled = False
                        firstCheckBox.Checked = False
                        firstCheckBox.Enabled = True
                        selection = 2

                End Select

            Else
                selection = 1
            End If
        Else
            If secondCheckBox.Checked = True Then
                selection = 2
            Else
                selection = 0
            End If
        End If
    End Sub

    Public Sub DeriveIndexFromTwoCheckBoxes(ByRef firstCheckBox As System.Windows.Forms.CheckBox, _
    ByRef secondCheckBox As System.Windows.Forms.CheckBox, _
    ByRef optionsPanel As System.Windows.Forms.Panel, _
    ByRef selection As Integer)


        ' Reads the boxes back into the same 0 to 3 code that ApplyThreeStateSelection takes, so
        ' applying the result restores the same checks.
        If (firstCheckBox.Checked = True Or secondCheckBox.Checked = True) Then
            optionsPanel.Enabled = True
        Else
            optionsPanel.Enabled = False
        End If

        If firstCheckBox.Checked = True Then
            If (secondCheckBox.Checked = True) Then
                selection = 3
            Else
                selection = 1
            End If
        Else

          
            If (secondCheckBox.Checked = True) Then
                selection = 2
            Else
                selection = 0
            End If
        End If

    End Sub


    Public Sub DeriveTwoIndicesFromCheckBoxes(ByRef firstCheckBox As System.Windows.Forms.CheckBox, _
    ByRef secondCheckBox As System.Windows.Forms.CheckBox, _
    ByRef optionsPanel As System.Windows.Forms.Panel, _
    ByRef firstValue As Integer, _
    ByRef secondValue As Integer)

        ' This is the inverse of SyncTwoCheckBoxesAndPanel, except that on is stored as 1 rather
        ' than as any nonzero value.
        If (firstCheckBox.Checked = True Or secondCheckBox.Checked = True) Then
            optionsPanel.Enabled = True
        Else
            optionsPanel.Enabled = False
        End If

        If firstCheckBox.Checked = True Then
            firstValue = 1
        Else
            firstValue = 0
        End If

        If secondCheckBox.Checked = True Then
            secondValue = 1
        Else
            secondValue = 0
        End If

    End Sub


    Public Sub DeriveIndicesFromFourCheckBoxes(ByRef firstCheckBox As System.Windows.Forms.CheckBox, _
    ByRef secondCheckBox As System.Windows.Forms.CheckBox, _
    ByRef thirdCheckBox As System.Windows.Forms.CheckBox, _
    ByRef fourthCheckBox As System.Windows.Forms.CheckBox, _
    ByRef optionsPanel As System.Windows.Forms.Panel, _
    ByRef firstSelection As Integer, _
    ByRef secondSelection As Integer)

        ' The panel is enabled if any of the four boxes is checked. Each pair then yields its own
        ' 0 to 3 code: boxes one and two go into firstSelection, and boxes three and four go into
        ' secondSelection.
        If (firstCheckBox.Checked = True Or secondCheckBox.Checked = True _
            Or thirdCheckBox.Checked = True Or fourthCheckBox.Checked = True) Then
            optionsPanel.Enabled = True
        Else
            optionsPanel.Enabled = False
        End If

        If firstCheckBox.Checked = True Then
            If secondCheckBox.Checked = True Then
                firstSelection = 3
            Else
                firstSelection = 1
            End If
        Else
            If secondCheckBox.Checked = True Then
                firstSelection = 2
            Else
                firstSelection = 0
            End If
        End If

        If thirdCheckBox.Checked = True Then
            If fourthCheckBox.Checked = True Then
                secondSelection = 3
            Else
                secondSelection = 1
            End If
        Else
            If (fourthCheckBox.Checked = True) Then
                secondSelection = 2
            Else
                secondSelection = 0
            End If
        End If

    End Sub

    Public Sub DeriveIndexFromCheckBoxAndPanels(ByRef optionCheckBox As System.Windows.Forms.CheckBox, _
    ByRef firstPanel As System.Windows.Forms.Panel, _
    ByRef secondPanel As System.Windows.Forms.Panel, _
    ByRef selection As Integer)


        ' The single check box governs both panels together. selection is 1 when it is checked and
        ' 0 otherwise.
        If optionCheckBox.Checked = True Then
            firstPanel.Enabled = True
            secondPanel.Enabled = True
            selection = 1
        Else
            firstPanel.Enabled = False
            secondPanel.Enabled = False
            selection = 0
        End If


    End Sub




End Module
End Namespace
