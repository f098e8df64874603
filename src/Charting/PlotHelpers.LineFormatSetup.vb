Imports Controls

Namespace Charting
Partial Module PlotHelpers

' <summary>
' To get an image of a line.
' </summary>
' <param name="Height">
' Height of the line.
' </param>
' <param name="Width">
' Width of the line.
' </param>
' <param name="Thick">
' Thickness of the line.
' </param>
' <param name="LineColr">
' Color of the line.
' </param>
' <param name="Transparency">
' Transparency of the line.
' </param>
' <param name="Format">
' Format options for the line.
' </param>
' <param name="Bmp">
' Image of the line 'else null.
' </param>
Public Sub RenderArrowImage(ByVal Height As Integer, ByVal Width As Integer, ByVal Thick As Integer, ByVal LineColr As Color, ByVal Transparency As Integer, ByVal Format As ChartStructures.LineFormatStructure, ByRef Bmp As Image)
    Dim lineBmp As Bitmap

    Dim linePen As New Pen(Color.Black)

    Dim pts As ChartStructures.LinePointsStructure

    pts.X1 = 13
    ' A Height of 20 centres the line at Y1 = 9.
    pts.Y1 = Height / 2 - 1
    ' A 13 pixel margin on the left and 15 on the right leave room for the arrowheads. For
    ' example, Width 100 gives X2 = 85. A Width below 28 puts X2 left of X1.
    pts.X2 = Width - pts.X1 - 2
    pts.Y2 = pts.Y1
    pts.BX1 = 0
    pts.BY1 = 0
    pts.BX2 = Width
    pts.BY2 = Height

    Call PaintLineArrow(0, Format, pts, linePen)
    linePen.Width = Format.Style.Width

    Call ApplyLineCap(0, Format.Style.BeginArrow, linePen)
    Call ApplyLineCap(1, Format.Style.EndArrow, linePen)

    Call ApplyDashPattern(Format.Style.Pattern.PatternChoice, linePen)

    lineBmp = New Bitmap(Width, Height)
    Dim gr As Graphics

    gr = Graphics.FromImage(lineBmp)
    Try
        gr.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        gr.DrawLine(linePen, pts.X1, pts.Y1, pts.X2, pts.Y1)
        Using borderPen As New Pen(LineColr, Transparency)
            ' Subtracting Thick keeps the border inside the bitmap. For example, Width 100 and
            ' Thick 1 put the right edge on column 99.
            gr.DrawRectangle(borderPen, 0, 0, Width - Thick, Height - Thick)
        End Using
    Finally
        gr.Dispose()
    End Try
    ' The caller receives the bitmap and must dispose it.
    Bmp = lineBmp
    linePen.Dispose()

End Sub


' <summary>
' Draw and load line groups in dropdown combobox.
' </summary>
' <param name="LnGroups">
' Line groups values.
' </param>
' <param name="PatternCombo">
' Combobox of patterns.
' </param>
Public Sub SetDropDownPattern(ByRef LnGroups As ChartStructures.LineGroupsStructure, ByRef PatternCombo As DropDownButton)

    ' Grp must be a valid index into Group.
    Call DrawDropDownButtonIcon(LnGroups.Group(LnGroups.Grp).Style.Pattern.PatternChoice, PatternCombo)


End Sub

Public Sub InitAddEnds(ByVal active As Integer, ByVal addToStart As Integer, ByVal addToEnd As Integer, ByRef addEnds As ChartStructures.LineAddEndsType)
    addEnds.Version = 0

    addEnds.Active = active

    addEnds.AddToStart = addToStart

    addEnds.AddToEnd = addToEnd

End Sub


' <summary>
' Initialize line groups default values.
' </summary>
Public Sub InitGroupsWithColor(ByVal groupMode As Integer, ByVal orientation As Integer, ByVal beginArrow As Integer, ByVal endArrow As Integer, ByVal pattern As Integer, ByVal lineWidth As Integer, ByVal lineColor As Color, ByRef lnGroups As ChartStructures.LineGroupsStructure)

    lnGroups.Version = 0

    lnGroups.Grp = 0
    lnGroups.DisplayOrientation = orientation
    Dim grp As Integer
    ' Any groupMode other than 100 or 1 keeps the NumGroups value the structure already had.
    Select Case groupMode
        Case Is = 100
            lnGroups.NumGroups = 100
        Case Is = 1
            lnGroups.NumGroups = 0
    End Select
    ' ReDim without Preserve drops any earlier groups. The upper bound is NumGroups, so mode 100
    ' gives entries 0 to 100, with entry 0 as the template.
    ReDim lnGroups.Group(lnGroups.NumGroups)
    ' Group 0 is filled first because the loop below copies from it.
    Call InitLineFormat(0, beginArrow, endArrow, pattern, lineWidth, lineColor, lnGroups.Group(0))


    For grp = 1 To lnGroups.NumGroups

        lnGroups.Group(grp).FillType = 2

        lnGroups.Group(grp).StyleType = 1

        lnGroups.Group(grp).WidthType = 1

        lnGroups.Group(grp).TransparencyType = 1

        ' Fill holds arrays such as Gradient.Color, so a plain copy would leave every group
        ' sharing group 0's arrays; the deep clone gives each group its own.
        lnGroups.Group(grp).Fill = CType(AppHelpers.DeepClone(lnGroups.Group(0).Fill), ChartStructures.FillStructure)

        lnGroups.Group(grp).Style = CType(AppHelpers.DeepClone(lnGroups.Group(0).Style), ChartStructures.LineStyleStructure)


        lnGroups.Group(grp).Transparency = lnGroups.Group(0).Transparency

    Next

End Sub

' <summary>
' Initialize line groups default values. 
' </summary>
Public Sub InitGroupsWithArgb(ByVal groupMode As Integer, ByVal orientation As Integer, ByVal beginArrow As Integer, ByVal endArrow As Integer, ByVal pattern As Integer, ByVal lineWidth As Integer, ByVal argb As Integer, ByRef lnGroups As ChartStructures.LineGroupsStructure)

    ' The integer packs alpha, red, green and blue, with alpha in the high byte.
    Dim lineColor As Color = Color.FromArgb(argb)
    lnGroups.Version = 0

    lnGroups.Grp = 0

    lnGroups.DisplayOrientation = orientation

    Dim grp As Integer
    Select Case groupMode
        Case Is = 100
            lnGroups.NumGroups = 100
        Case Is = 1
            lnGroups.NumGroups = 0
    End Select
    ReDim lnGroups.Group(lnGroups.NumGroups)
    Call InitLineFormat(0, beginArrow, endArrow, pattern, lineWidth, lineColor, lnGroups.Group(0))


    For grp = 1 To lnGroups.NumGroups

        lnGroups.Group(grp).FillType = 2

        lnGroups.Group(grp).StyleType = 1

        lnGroups.Group(grp).WidthType = 1

        lnGroups.Group(grp).TransparencyType = 1

        lnGroups.Group(grp).Fill = CType(AppHelpers.DeepClone(lnGroups.Group(0).Fill), ChartStructures.FillStructure)

        lnGroups.Group(grp).Style = CType(AppHelpers.DeepClone(lnGroups.Group(0).Style), ChartStructures.LineStyleStructure)


        lnGroups.Group(grp).Transparency = lnGroups.Group(0).Transparency

    Next

End Sub
Public Sub InitLineFormat(ByVal transparency As Integer, ByVal beginArrow As Integer, ByVal endArrow As Integer, ByVal pattern As Integer, ByVal lineWidth As Integer, ByVal lineColor As Color, ByRef lnFormat As ChartStructures.LineFormatStructure)

    lnFormat.Version = 0

    lnFormat.FillType = 0

    lnFormat.StyleType = 0

    lnFormat.Transparency = transparency

    lnFormat.TransparencyType = 0

    lnFormat.WidthType = 0

    lnFormat.Style.BeginArrow = beginArrow

    lnFormat.Style.EndArrow = endArrow

    lnFormat.Style.Pattern.PatternChoice = pattern

    lnFormat.Style.Pattern.Space1 = 2

    lnFormat.Style.Pattern.Dash1 = 2

    ' A width of zero or less becomes 1.
    lnFormat.Style.Width = SpecialFunctions.Maximum(lineWidth, 1)

    lnFormat.Fill.Initialized = True

    lnFormat.Fill.SolidColor = CType(AppHelpers.DeepClone(lineColor), Color)

    lnFormat.Fill.BrushType = 1

    lnFormat.Fill.GradientType = 0

    lnFormat.Fill.Center.X = 50

    lnFormat.Fill.Center.Y = 50

    lnFormat.Fill.CenterLast = lnFormat.Fill.Center

    lnFormat.Fill.Angle = 0

    lnFormat.Fill.Gradient.N = 2

    ' The gradient arrays are indexed from 1, so entry 0 is unused. The gradient runs from the
    ' line color at position 0 to white at position 1.
    ReDim lnFormat.Fill.Gradient.Color(lnFormat.Fill.Gradient.N)

    lnFormat.Fill.Gradient.Color(1) = CType(AppHelpers.DeepClone(lineColor), Color)

    lnFormat.Fill.Gradient.Color(2) = CType(CType(AppHelpers.DeepClone(Color.White), Color), Color)

    ReDim lnFormat.Fill.Gradient.Position(lnFormat.Fill.Gradient.N)

    lnFormat.Fill.Gradient.Position(1) = 0

    lnFormat.Fill.Gradient.Position(2) = 1

End Sub
End Module
End Namespace
