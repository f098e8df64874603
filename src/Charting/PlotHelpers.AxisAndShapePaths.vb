' Opens modal editors for chart text lines, tick marks and axis scales, and builds GraphicsPath
' outlines for circle and regular-polygon fills. The three editors share one pattern: they
' deep-clone the caller's structure as a fallback, give the form a second deep clone, show it
' modally, then copy back either the fallback or the form's edited clone, depending on the form's
' cancel flag. The path builders scale a fill's bounds about their center and write vertex
' coordinates and an absolute center point back into the fill. They then append the outline to the
' supplied path.
Imports System.Drawing.Drawing2D
Imports System.Math

Namespace Charting
Partial Module PlotHelpers

    ''' <summary>
    ''' Edits happen only on the form's own clone, so the caller's textLine changes only when the
    ''' form reports it was not cancelled.
    ''' </summary>
    Public Sub EditTextLine(ByRef button As System.Windows.Forms.Button, ByRef textLine As Charting2.TextLineStructure, ByVal title As String, ByVal previewState As Integer)
        Dim original As Charting2.TextLineStructure
        ' Snapshot taken before the dialog opens; it is what the caller gets back on cancel.
        original = CType(AppHelpers.DeepClone(textLine), Charting2.TextLineStructure)

        Dim frm As PASS_2010.TextFormatFrm
        frm = My.Forms.TextFormatFrm

        ' My.Forms returns the project's default form instance, so its fields are set here, before
        ' ShowDialog, so they are in place when the form loads.
        frm._lastLoadState = 0
        frm._formTitle = title
        frm._textLine = CType(AppHelpers.DeepClone(textLine), Charting2.TextLineStructure)
        frm._previewState = previewState
        Dim dlgResult As DialogResult
        dlgResult = frm.ShowDialog
        ' The returned DialogResult is not consulted; only the form's own Cancelled flag decides
        ' which copy is written back.
        If frm.Cancelled = True Then
            textLine = CType(AppHelpers.DeepClone(original), Charting2.TextLineStructure)
        Else
            textLine = CType(AppHelpers.DeepClone(frm._textLine), Charting2.TextLineStructure)
        End If
        ' Disposing the default instance makes the next access to My.Forms.TextFormatFrm create a
        ' fresh form, so no edited state leaks into the next call.
        frm.Dispose()
        frm = Nothing
    End Sub

    Public Sub EditTickmarks(ByVal mode As Integer, _
            ByRef button As System.Windows.Forms.Button, ByVal lineGroups As _
            Charting2.LineGroupsStructure, ByRef tickmark As Charting2.TickmarkStructure, _
            ByRef title As String, ByVal tickCount As Integer, ByVal pageNumber As Integer)
        Dim original As Charting2.TickmarkStructure
        original = CType(AppHelpers.DeepClone(tickmark), Charting2.TickmarkStructure)

        Dim frm As PASS_2010.TickmarksFrm
        frm = My.Forms.TickmarksFrm

        ' The dialog title is a resource string fetched by id, followed by the caller's title.
        frm._title = StringTable5.GetResourceId(323226) & title
        frm._mode = mode
        frm._lineGroups = CType(AppHelpers.DeepClone(lineGroups), Charting2.LineGroupsStructure)
        frm._tickmark = CType(AppHelpers.DeepClone(tickmark), Charting2.TickmarkStructure)
        frm._tickCount = tickCount
        frm._pageNumber = pageNumber
        Dim dlgResult As DialogResult
        dlgResult = frm.ShowDialog
        If frm._cancelled = True Then
            tickmark = CType(AppHelpers.DeepClone(original), Charting2.TickmarkStructure)
        Else
            tickmark = CType(AppHelpers.DeepClone(frm._tickmark), Charting2.TickmarkStructure)
        End If
        frm.Dispose()
        frm = Nothing
    End Sub

    ''' <summary>
    ''' Both axis structures are restored or accepted together, so the pair always stays consistent
    ''' with one dialog outcome.
    ''' </summary>
    Public Sub EditAxisScale(ByRef axisParms As Charting2.AxisParmsType, _
                                ByRef targetAxisParms As Charting2.AxisParmsType, _
                                ByVal majorSectionState As Integer, _
                                ByVal minorSectionState As Integer, _
                                ByRef caption As String, _
                                ByVal axisIndex As Integer)
        Dim originalAxis, originalTarget As Charting2.AxisParmsType
        originalAxis = CType(AppHelpers.DeepClone(axisParms), Charting2.AxisParmsType)
        originalTarget = CType(AppHelpers.DeepClone(targetAxisParms), Charting2.AxisParmsType)

        Dim frm As PASS_2010.TicksScaleNumberFrm
        frm = My.Forms.TicksScaleNumberFrm
        frm._caption = caption

        frm._axisParms = CType(AppHelpers.DeepClone(axisParms), Charting2.AxisParmsType)
        frm._targetAxisParms = CType(AppHelpers.DeepClone(targetAxisParms), Charting2.AxisParmsType)
        frm._majorSectionState = majorSectionState
        frm._minorSectionState = minorSectionState
        frm._axisIndex = axisIndex
        Dim dlgResult As DialogResult
        dlgResult = frm.ShowDialog
        If frm._dialogCancelled = True Then
            axisParms = CType(AppHelpers.DeepClone(originalAxis), Charting2.AxisParmsType)
            targetAxisParms = CType(AppHelpers.DeepClone(originalTarget), Charting2.AxisParmsType)
        Else
            axisParms = CType(AppHelpers.DeepClone(frm._axisParms), Charting2.AxisParmsType)
            targetAxisParms = CType(AppHelpers.DeepClone(frm._targetAxisParms), Charting2.AxisParmsType)
        End If
        frm.Dispose()
        frm = Nothing
    End Sub

    ''' <summary>
    ''' Example: Bounds X=10, Y=20, W=40, H=20 with scale 1.5 gives a scaled box from (0,15) to
    ''' (60,45). The longer side is 60 and the offset is 15, so the ellipse is drawn at (0,0,60,60):
    ''' a circle whose diameter is the longer side, centered at (30,30).
    ''' </summary>
    Public Sub BuildCirclePath(ByRef fill As Charting2.FillStructure, ByRef scale As Single, ByRef path As GraphicsPath)

        Dim offset, maxSide, minSide As Single
        ' Nodes=1 with two-element arrays stores the scaled box's top-left and bottom-right
        ' corners rather than outline vertices.
        fill.Nodes = 1
        ReDim fill.X(1)
        ReDim fill.Y(1)
        Dim right As Single
        Dim bottom As Single
        Dim left As Single
        Dim top As Single
        Dim width As Single
        Dim height As Single
        width = fill.Bounds.Width * scale
        height = fill.Bounds.Height * scale
        left = fill.Bounds.X - fill.Bounds.Width * (scale - 1) / 2
        top = fill.Bounds.Y - fill.Bounds.Height * (scale - 1) / 2
        right = left + fill.Bounds.Width * scale
        bottom = top + fill.Bounds.Height * scale
        ' Center holds percentages of the scaled box. In the example above, Center (50,50) gives
        ' AbsCenter (30,30).
        fill.AbsCenter.X = left + (right - left) * fill.Center.X / 100
        fill.AbsCenter.Y = top + (bottom - top) * fill.Center.Y / 100
        fill.X(0) = left
        fill.Y(0) = top
        fill.X(1) = right
        fill.Y(1) = bottom
        maxSide = SpecialFunctions.Maximum(width, height)
        minSide = SpecialFunctions.Minimum(width, height)
        offset = (maxSide - minSide) / 2
        ' When width equals height the offset is zero, so either branch gives the same circle.
        If width > height Then
            path.AddEllipse(left, top - offset, maxSide, maxSide)
        Else
            path.AddEllipse(left - offset, top, maxSide, maxSide)
        End If

    End Sub

    ''' <summary>
    ''' Nodes is set to twice count, and X receives the first 2*count values. Count 0 yields a
    ''' one-element array. Counts outside 0 to 8 still set Nodes but leave X unchanged.
    ''' </summary>
    Public Sub SetNodeValues(ByRef entry As ChartHelpers.DashPatternEntry, ByVal count As Integer, ByVal value0 As Single, ByVal value1 As Single, _
                                                    ByVal value2 As Single, ByVal value3 As Single, ByVal value4 As Single, _
                                                    ByVal value5 As Single, ByVal value6 As Single, ByVal value7 As Single, _
                                                    ByVal value8 As Single, ByVal value9 As Single, ByVal value10 As Single, _
                                                    ByVal value11 As Single, ByVal value12 As Single, ByVal value13 As Single, _
                                                    ByVal value14 As Single, ByVal value15 As Single)
        entry.Nodes = count + count
        Select Case count
            Case 0
                ReDim entry.X(entry.Nodes)
            Case 1
                entry.X = New Single() {value0, value1}
            Case 2
                entry.X = New Single() {value0, value1, value2, value3}
            Case 3
                entry.X = New Single() {value0, value1, value2, value3, value4, value5}
            Case 4
                entry.X = New Single() {value0, value1, value2, value3, value4, value5, value6, value7}
            Case 5
                entry.X = New Single() {value0, value1, value2, value3, value4, value5, value6, value7, value8, value9}
            Case 6
                entry.X = New Single() {value0, value1, value2, value3, value4, value5, value6, value7, value8, value9, value10, value11}
            Case 7
                entry.X = New Single() {value0, value1, value2, value3, value4, value5, value6, value7, value8, value9, value10, value11, value12, value13}
            Case 8
                entry.X = New Single() {value0, value1, value2, value3, value4, value5, value6, value7, value8, value9, value10, value11, value12, value13, value14, value15}
        End Select

    End Sub

    ''' <summary>
    ''' Vertices lie on the ellipse inscribed in the scaled bounds, spaced evenly by angle. The
    ''' point arrays get one extra slot that repeats the first vertex.
    ''' </summary>
    Public Sub BuildPolygonPath(ByRef fill As Charting2.FillStructure, ByVal scale As Single, ByRef path As GraphicsPath)

        Dim radians, angle As Single
        Dim n, prev As Integer
        Dim stepAngle, radiusX, radiusY As Single
        Dim offsetX, offsetY As Single
        Dim minX, maxX, minY, maxY As Single
        Dim shift As Single
        shift = 0
        stepAngle = 360 / fill.Nodes
        ' The loop adds stepAngle before placing each vertex, so starting one step back puts
        ' vertex 0 at fill.Angle, plus any adjustment below.
        angle = fill.Angle - stepAngle
        ' These offsets make X(n) equal the scaled left edge plus radiusX times (1+cos), so the
        ' ellipse is centered on the original bounds center.
        offsetX = (scale - 1) * fill.Bounds.Width / 2 - fill.Bounds.X
        offsetY = (scale - 1) * fill.Bounds.Height / 2 - fill.Bounds.Y
        radiusX = scale * fill.Bounds.Width / 2
        radiusY = scale * fill.Bounds.Height / 2
        ReDim fill.X(fill.Nodes)
        ReDim fill.Y(fill.Nodes)
        ' For BrushType 2, the start angle is rotated for some node counts. With Angle 0, three
        ' nodes put the first vertex straight up at 90°, and four nodes give vertices at 45°,
        ' 135°, 225° and 315°, an axis-aligned square.
        Select Case fill.BrushType
            Case 2
                Select Case fill.Nodes
                    Case 3
                        angle = angle + 90
                    Case 4
                        angle = angle + 45
                    Case 5
                        angle = angle + 18
                    Case 7
                        angle = angle + 40
                End Select
        End Select

        For n = 0 To fill.Nodes - 1
            angle = angle + stepAngle
            ' Degrees to radians.
            radians = angle * 0.017453293
            fill.X(n) = radiusX * (1 + Cos(radians)) - offsetX
            ' Sine is subtracted because screen Y grows downward, so increasing angles run
            ' counterclockwise on screen.
            fill.Y(n) = radiusY * (1 - Sin(radians)) - offsetY
            ' The first vertex seeds the extent, and later vertices widen it, giving the polygon's
            ' own bounding box.
            Select Case n
                Case 0
                    maxX = fill.X(n)
                    minX = fill.X(n)
                    maxY = fill.Y(n)
                    minY = fill.Y(n)
                Case Else
                    If maxX < fill.X(n) Then
                        maxX = fill.X(n)
                    End If
                    If minX > fill.X(n) Then
                        minX = fill.X(n)
                    End If
                    If maxY < fill.Y(n) Then
                        maxY = fill.Y(n)
                    End If
                    If minY > fill.Y(n) Then
                        minY = fill.Y(n)
                    End If
            End Select
        Next n
        fill.X(fill.Nodes) = fill.X(0)
        fill.Y(fill.Nodes) = fill.Y(0)
        ' CenterFlag 1 measures the center against the full scaled bounds instead of the vertex
        ' extent; for a triangle the two boxes differ.
        Select Case fill.CenterFlag
            Case 1
                minX = fill.Bounds.X - fill.Bounds.Width * (scale - 1) / 2
                minY = fill.Bounds.Y - fill.Bounds.Height * (scale - 1) / 2
                maxX = minX + fill.Bounds.Width * scale
                maxY = minY + fill.Bounds.Height * scale
        End Select
        fill.AbsCenter.X = minX + (maxX - minX) * fill.Center.X / 100
        fill.AbsCenter.Y = minY + (maxY - minY) * fill.Center.Y / 100
        path.StartFigure()
        For n = 0 To fill.Nodes
            fill.X(n) = fill.X(n) + shift
            fill.Y(n) = fill.Y(n) + shift
        Next n
        ' Edges join consecutive vertices 0 to Nodes-1. CloseFigure then adds the last edge back
        ' to vertex 0, so the duplicated closing point is not drawn twice.
        For n = 1 To fill.Nodes - 1
            prev = n - 1
            path.AddLine(fill.X(prev), fill.Y(prev), fill.X(n), fill.Y(n))
        Next n
        path.CloseFigure()

    End Sub

    Public Sub ResetAxisParms(ByRef axisIndex As Integer, ByRef axisParms As Charting2.AxisParmsType)
    End Sub

End Module
End Namespace
