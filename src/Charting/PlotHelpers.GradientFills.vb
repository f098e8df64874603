' Builds gradient fill descriptions and draws small line preview bitmaps for buttons and images.
' Each Set...Gradient sub fills a FillStructure in place: it marks it initialized, sets version 0,
' picks a brush type and gradient mode, sets a 50,50 center and mirrors it into CenterLast, then
' writes N colors and positions from 0 to 1 into arrays used from index 1. The Set...ColorStops
' subs write only the stop fields of a bare GradientStructure. The preview subs fill a
' LinePointsStructure with the line ends and bounding box, let other helpers set up a pen, and
' draw one anti-aliased horizontal line onto a new bitmap that is handed back to the caller.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win
Imports System.Drawing.Printing
Imports System.Drawing
Imports Microsoft.VisualBasic
Imports Controls
Namespace Charting
Partial Module PlotHelpers

#Region "Fills"
    ''' <summary>
    ''' Turns six packed ARGB integers into colors. The first color serves as both the solid color
    ''' and the first stop, and the stops sit at steps of 0.2.
    ''' </summary>
    Public Sub SetSixStopGradientFromArgb(ByRef FS As FillStructure, ByRef Angle As Single, ByRef Color1 As Integer, ByRef Color2 As Integer, ByRef Color3 As Integer, ByRef Color4 As Integer, ByRef Color5 As Integer, ByRef Color6 As Integer)
        Dim SolidColor As Color
        Dim SecondColor As Color
        Dim ThirdColor As Color
        Dim FourthColor As Color
        Dim FifthColor As Color
        Dim SixthColor As Color

        ' Color.FromArgb(Integer) reads the alpha from the high byte, so an integer whose top byte
        ' is zero gives a fully transparent color.
        SolidColor = Color.FromArgb(Color1)
        SecondColor = Color.FromArgb(Color2)
        ThirdColor = Color.FromArgb(Color3)
        FourthColor = Color.FromArgb(Color4)
        FifthColor = Color.FromArgb(Color5)
        SixthColor = Color.FromArgb(Color6)
        FS.Initialized = True
        FS.Version = 0
        FS.SolidColor = SolidColor
        FS.BrushType = PassFillStyleConstants.pGradient
        FS.GradientType = PassLinearGradientModeConstants.pLinearGradientModeVertical
        FS.Center.X = 50
        FS.Center.Y = 50
        ' CenterLast is set equal to Center, so both hold 50,50 after this call.
        FS.CenterLast = FS.Center
        FS.Gradient.N = 6
        ' ReDim with N gives indices 0 through N. Only 1 through N are filled, so index 0 keeps
        ' its default value.
        ReDim FS.Gradient.Color(FS.Gradient.N)
        FS.Gradient.Color(1) = SolidColor
        FS.Gradient.Color(2) = SecondColor
        FS.Gradient.Color(3) = ThirdColor
        FS.Gradient.Color(4) = FourthColor
        FS.Gradient.Color(5) = FifthColor
        FS.Gradient.Color(6) = SixthColor
        ReDim FS.Gradient.Position(FS.Gradient.N)
        FS.Gradient.Position(1) = 0
        FS.Gradient.Position(2) = 0.2
        FS.Gradient.Position(3) = 0.4
        FS.Gradient.Position(4) = 0.6
        FS.Gradient.Position(5) = 0.8
        FS.Gradient.Position(6) = 1
        FS.Angle = Angle
    End Sub

    ''' <summary>
    ''' Takes Color values directly. SolidColor becomes both the solid color and stop 1, and the
    ''' four other colors follow at quarter steps.
    ''' </summary>
    Public Sub SetFiveStopGradient(ByRef FS As FillStructure, ByRef Angle As Single, ByRef SolidColor As Color, ByRef Color1 As Color, ByRef Color2 As Color, ByRef Color3 As Color, ByRef Color4 As Color)
        FS.Initialized = True
        FS.Version = 0
        FS.SolidColor = SolidColor
        FS.BrushType = PassFillStyleConstants.pGradient
        FS.GradientType = PassLinearGradientModeConstants.pLinearGradientModeVertical
        FS.Center.X = 50
        FS.Center.Y = 50
        FS.CenterLast = FS.Center
        FS.Gradient.N = 5
        ReDim FS.Gradient.Color(FS.Gradient.N)
        FS.Gradient.Color(1) = SolidColor
        FS.Gradient.Color(2) = Color1
        FS.Gradient.Color(3) = Color2
        FS.Gradient.Color(4) = Color3
        FS.Gradient.Color(5) = Color4
        ReDim FS.Gradient.Position(FS.Gradient.N)
        FS.Gradient.Position(1) = 0
        FS.Gradient.Position(2) = 0.25
        FS.Gradient.Position(3) = 0.5
        FS.Gradient.Position(4) = 0.75
        FS.Gradient.Position(5) = 1
        FS.Angle = Angle

    End Sub

    ''' <summary>
    ''' Positions 0.33 and 0.67 approximate thirds, so the three bands between stops are 0.33, 0.34
    ''' and 0.33 wide.
    ''' </summary>
    Public Sub SetFourStopGradient(ByRef FS As FillStructure, ByRef Angle As Single, ByRef SolidColor As Color, ByRef Color1 As Color, ByRef Color2 As Color, ByRef Color3 As Color)
        FS.Initialized = True
        FS.Version = 0
        FS.SolidColor = SolidColor
        FS.BrushType = PassFillStyleConstants.pGradient
        FS.GradientType = PassLinearGradientModeConstants.pLinearGradientModeVertical
        FS.Center.X = 50
        FS.Center.Y = 50
        FS.CenterLast = FS.Center
        FS.Gradient.N = 4
        ReDim FS.Gradient.Color(FS.Gradient.N)
        FS.Gradient.Color(1) = SolidColor
        FS.Gradient.Color(2) = Color1
        FS.Gradient.Color(3) = Color2
        FS.Gradient.Color(4) = Color3
        ReDim FS.Gradient.Position(FS.Gradient.N)
        FS.Gradient.Position(1) = 0
        FS.Gradient.Position(2) = 0.33
        FS.Gradient.Position(3) = 0.67
        FS.Gradient.Position(4) = 1
        FS.Angle = Angle
    End Sub

    ''' <summary>
    ''' Does the same as SetThreeStopGradient once the three integers are converted with
    ''' Color.FromArgb.
    ''' </summary>
    Public Sub SetThreeStopGradientFromArgb(ByRef FS As FillStructure, ByRef Angle As Single, ByRef Color1 As Integer, ByRef Color2 As Integer, ByRef Color3 As Integer)
        Dim SolidColor As Color
        Dim SecondColor As Color
        Dim ThirdColor As Color

        SolidColor = Color.FromArgb(Color1)
        SecondColor = Color.FromArgb(Color2)
        ThirdColor = Color.FromArgb(Color3)
        FS.Initialized = True
        FS.Version = 0
        FS.SolidColor = SolidColor
        FS.BrushType = PassFillStyleConstants.pGradient
        FS.GradientType = PassLinearGradientModeConstants.pLinearGradientModeVertical
        FS.Center.X = 50
        FS.Center.Y = 50
        FS.CenterLast = FS.Center
        FS.Gradient.N = 3
        ReDim FS.Gradient.Color(FS.Gradient.N)
        FS.Gradient.Color(1) = SolidColor
        FS.Gradient.Color(2) = SecondColor
        FS.Gradient.Color(3) = ThirdColor
        ReDim FS.Gradient.Position(FS.Gradient.N)
        FS.Gradient.Position(1) = 0
        FS.Gradient.Position(2) = 0.5
        FS.Gradient.Position(3) = 1
        FS.Angle = Angle
    End Sub

    Public Sub SetThreeStopGradient(ByRef FS As FillStructure, ByRef Angle As Single, ByRef SolidColor As Color, ByRef Color1 As Color, ByRef Color2 As Color)
        FS.Initialized = True
        FS.Version = 0
        FS.SolidColor = SolidColor
        FS.BrushType = PassFillStyleConstants.pGradient
        FS.GradientType = PassLinearGradientModeConstants.pLinearGradientModeVertical
        FS.Center.X = 50
        FS.Center.Y = 50
        FS.CenterLast = FS.Center
        FS.Gradient.N = 3
        ReDim FS.Gradient.Color(FS.Gradient.N)
        FS.Gradient.Color(1) = SolidColor
        FS.Gradient.Color(2) = Color1
        FS.Gradient.Color(3) = Color2
        ReDim FS.Gradient.Position(FS.Gradient.N)
        FS.Gradient.Position(1) = 0
        FS.Gradient.Position(2) = 0.5
        FS.Gradient.Position(3) = 1
        FS.Angle = Angle
    End Sub

    ''' <summary>
    ''' The angle is stored first here rather than last. No other field set in this sub depends on
    ''' it, so the order has no effect.
    ''' </summary>
    Public Sub SetTwoStopGradient(ByRef FS As FillStructure, ByRef Angle As Single, ByRef SolidColor As Color, ByRef Color1 As Color)
        FS.Angle = Angle
        FS.Initialized = True
        FS.Version = 0
        FS.SolidColor = SolidColor
        FS.BrushType = PassFillStyleConstants.pGradient
        FS.GradientType = PassLinearGradientModeConstants.pLinearGradientModeVertical
        FS.Center.X = 50
        FS.Center.Y = 50
        FS.CenterLast = FS.Center
        FS.Gradient.N = 2
        ReDim FS.Gradient.Color(FS.Gradient.N)
        FS.Gradient.Color(1) = SolidColor
        FS.Gradient.Color(2) = Color1
        ReDim FS.Gradient.Position(FS.Gradient.N)
        FS.Gradient.Position(1) = 0
        FS.Gradient.Position(2) = 1
    End Sub

    ''' <summary>
    ''' Unlike the other builders, this one takes its angle and center from the caller by value. The
    ''' integer named BrushType ends up in GradientType, while FS.BrushType is always the gradient
    ''' style.
    ''' </summary>
    Public Sub SetTypedTwoStopGradientFromArgb(ByRef FS As FillStructure, ByVal BrushType As Integer, ByVal Angle As Single, ByVal XOffset As Single, ByVal YOffset As Single, ByRef Color1 As Integer, ByRef Color2 As Integer)
        Dim SolidColor As Color

        SolidColor = Color.FromArgb(Color1)
        Dim Color_Renamed As Color

        Color_Renamed = Color.FromArgb(Color2)
        FS.Angle = Angle
        FS.Initialized = True
        FS.Version = 0
        FS.SolidColor = SolidColor
        FS.BrushType = PassFillStyleConstants.pGradient
        FS.GradientType = 7

        FS.BrushType = PassFillStyleConstants.pGradient
        ' This assignment decides the final GradientType, so the constant written above does not
        ' survive the call.
        FS.GradientType = BrushType
        ' Center comes from the offsets instead of the fixed 50,50. For example, XOffset 0 and
        ' YOffset 100 give Center (0,100), and CenterLast gets the same values.
        FS.Center.X = XOffset
        FS.Center.Y = YOffset
        FS.CenterLast = FS.Center
        FS.Gradient.N = 2
        ReDim FS.Gradient.Color(FS.Gradient.N)
        FS.Gradient.Color(1) = SolidColor
        FS.Gradient.Color(2) = Color_Renamed
        ReDim FS.Gradient.Position(FS.Gradient.N)
        FS.Gradient.Position(1) = 0
        FS.Gradient.Position(2) = 1

    End Sub
    ''' <summary>
    ''' Builds a two-stop vertical gradient from two ARGB integers with the angle fixed at 0.
    ''' </summary>
    Public Sub SetZeroAngleTwoStopGradientFromArgb(ByRef FS As FillStructure, ByRef Color1 As Integer, ByRef Color2 As Integer)
        Dim SolidColor As Color

        Dim Color_Renamed As Color

        SolidColor = Color.FromArgb(Color1)
        Color_Renamed = Color.FromArgb(Color2)
        FS.Angle = 0
        FS.Initialized = True
        FS.Version = 0
        FS.SolidColor = SolidColor
        FS.BrushType = PassFillStyleConstants.pGradient
        FS.GradientType = PassLinearGradientModeConstants.pLinearGradientModeVertical
        FS.Center.X = 50
        FS.Center.Y = 50
        FS.CenterLast = FS.Center
        FS.Gradient.N = 2
        ReDim FS.Gradient.Color(FS.Gradient.N)
        FS.Gradient.Color(1) = SolidColor
        FS.Gradient.Color(2) = Color_Renamed
        ReDim FS.Gradient.Position(FS.Gradient.N)
        FS.Gradient.Position(1) = 0
        FS.Gradient.Position(2) = 1

    End Sub

    ''' <summary>
    ''' The stops run from the given color to white, but BrushType is pSolid. The fill is therefore
    ''' marked solid while still holding a complete two-stop gradient.
    ''' </summary>
    Public Sub SetColorToWhiteGradient(ByRef FS As FillStructure, ByRef SolidColor As Color)
        FS.Angle = 0
        FS.Initialized = True
        FS.Version = 0
        FS.SolidColor = SolidColor
        FS.BrushType = PassFillStyleConstants.pSolid
        FS.GradientType = PassLinearGradientModeConstants.pLinearGradientModeVertical
        FS.Center.X = 50
        FS.Center.Y = 50
        FS.CenterLast = FS.Center
        FS.Gradient.N = 2
        ReDim FS.Gradient.Color(FS.Gradient.N)
        FS.Gradient.Color(1) = SolidColor
        FS.Gradient.Color(2) = System.Drawing.Color.White
        ReDim FS.Gradient.Position(FS.Gradient.N)
        FS.Gradient.Position(1) = 0
        FS.Gradient.Position(2) = 1

    End Sub

    ''' <summary>
    ''' Does the same as SetColorToWhiteGradient after turning the ARGB integer into a Color.
    ''' </summary>
    Public Sub SetArgbToWhiteGradient(ByRef FS As FillStructure, ByRef Color1 As Integer)
        Dim SolidColor As Color

        SolidColor = Color.FromArgb(Color1)

        FS.Angle = 0
        FS.Initialized = True
        FS.Version = 0
        FS.SolidColor = SolidColor
        FS.BrushType = PassFillStyleConstants.pSolid
        FS.GradientType = PassLinearGradientModeConstants.pLinearGradientModeVertical
        FS.Center.X = 50
        FS.Center.Y = 50
        FS.CenterLast = FS.Center
        FS.Gradient.N = 2
        ReDim FS.Gradient.Color(FS.Gradient.N)
        FS.Gradient.Color(1) = SolidColor
        FS.Gradient.Color(2) = System.Drawing.Color.White
        ReDim FS.Gradient.Position(FS.Gradient.N)
        FS.Gradient.Position(1) = 0
        FS.Gradient.Position(2) = 1
    End Sub

    ''' <summary>
    ''' BrushType is set to pTransparent, yet the solid color and a two-stop gradient ending in
    ''' white are still filled in.
    ''' </summary>
    Public Sub SetBlackToWhiteGradient(ByRef FS As FillStructure)
        Dim SolidColor As Color

        SolidColor = Color.FromArgb(&HFF000000)

        FS.Angle = 0
        FS.Initialized = True
        FS.Version = 0
        FS.SolidColor = SolidColor
        FS.BrushType = PassFillStyleConstants.pTransparent
        FS.GradientType = PassLinearGradientModeConstants.pLinearGradientModeVertical
        FS.Center.X = 50
        FS.Center.Y = 50
        FS.CenterLast = FS.Center
        FS.Gradient.N = 2
        ReDim FS.Gradient.Color(FS.Gradient.N)
        FS.Gradient.Color(1) = SolidColor
        FS.Gradient.Color(2) = System.Drawing.Color.White
        ReDim FS.Gradient.Position(FS.Gradient.N)
        FS.Gradient.Position(1) = 0
        FS.Gradient.Position(2) = 1
    End Sub

    ''' <summary>
    ''' Converts the gradient into a fill with RenderHelpers.ToFillStructure and passes it to
    ''' RenderGradientPreview. Dash is never assigned, so it passes 0.
    ''' </summary>
    Public Sub DrawGradientPreview(ByRef Color As System.Drawing.Color, ByRef Index As Integer, ByRef Pbx As PictureBox, ByRef Grad As GradientStructure)
        Dim FS As FillStructure
        Dim Dash As Integer
        FS = RenderHelpers.ToFillStructure(Grad)
        RenderGradientPreview(Dash, Color, Index, Pbx, FS, 0)
    End Sub

    ''' <summary>
    ''' Touches only Version, N, Color and Position of Grad. Unlike the FillStructure builders, no
    ''' color here also becomes a solid color.
    ''' </summary>
    Public Sub SetSixColorStops(ByRef Grad As GradientStructure, ByRef Color1 As Color, ByRef Color2 As Color, ByRef Color3 As Color, ByRef Color4 As Color, ByRef Color5 As Color, ByRef Color6 As Color)
        Grad.Version = 0
        Grad.N = 6
        ReDim Grad.Color(Grad.N)
        Grad.Color(1) = Color1
        Grad.Color(2) = Color2
        Grad.Color(3) = Color3
        Grad.Color(4) = Color4
        Grad.Color(5) = Color5
        Grad.Color(6) = Color6
        ReDim Grad.Position(Grad.N)
        Grad.Position(1) = 0
        Grad.Position(2) = 0.2
        Grad.Position(3) = 0.4
        Grad.Position(4) = 0.6
        Grad.Position(5) = 0.8
        Grad.Position(6) = 1
    End Sub

    Public Sub SetFiveColorStops(ByRef Grad As GradientStructure, ByRef Color1 As Color, ByRef Color2 As Color, ByRef Color3 As Color, ByRef Color4 As Color, ByRef Color5 As Color)
        Grad.Version = 0
        Grad.N = 5
        ReDim Grad.Color(Grad.N)
        Grad.Color(1) = Color1
        Grad.Color(2) = Color2
        Grad.Color(3) = Color3
        Grad.Color(4) = Color4
        Grad.Color(5) = Color5
        ReDim Grad.Position(Grad.N)
        Grad.Position(1) = 0
        Grad.Position(2) = 0.25
        ' With / as floating-point division, 1 / 2 stores 0.5, the same middle stop as
        ' SetFiveStopGradient.
        Grad.Position(3) = 1 / 2
        Grad.Position(4) = 0.75
        Grad.Position(5) = 1
    End Sub
    ''' <summary>
    ''' Uses the same approximate thirds as SetFourStopGradient: 0, 0.33, 0.67 and 1.
    ''' </summary>
    Public Sub SetFourColorStops(ByRef Grad As GradientStructure, ByRef Color1 As Color, ByRef Color2 As Color, ByRef Color3 As Color, ByRef Color4 As Color)
        Grad.Version = 0
        Grad.N = 4
        ReDim Grad.Color(Grad.N)
        Grad.Color(1) = Color1
        Grad.Color(2) = Color2
        Grad.Color(3) = Color3
        Grad.Color(4) = Color4
        ReDim Grad.Position(Grad.N)
        Grad.Position(1) = 0
        Grad.Position(2) = 0.33
        Grad.Position(3) = 0.67
        Grad.Position(4) = 1
    End Sub
    ''' <summary>
    ''' Places three stops at the start, middle and end.
    ''' </summary>
    Public Sub SetThreeColorStops(ByRef Grad As GradientStructure, ByRef Color1 As Color, ByRef Color2 As Color, ByRef Color3 As Color)
        Grad.Version = 0
        Grad.N = 3
        ReDim Grad.Color(Grad.N)
        Grad.Color(1) = Color1
        Grad.Color(2) = Color2
        Grad.Color(3) = Color3
        ReDim Grad.Position(Grad.N)
        Grad.Position(1) = 0
        Grad.Position(2) = 0.5
        Grad.Position(3) = 1
    End Sub
    ''' <summary>
    ''' Places two stops at the two ends, 0 and 1.
    ''' </summary>
    Public Sub SetTwoColorStops(ByRef Grad As GradientStructure, ByRef Color1 As Color, ByRef Color2 As Color)
        Grad.Version = 0
        Grad.N = 2
        ReDim Grad.Color(Grad.N)
        Grad.Color(1) = Color1
        Grad.Color(2) = Color2
        ReDim Grad.Position(Grad.N)
        Grad.Position(1) = 0
        Grad.Position(2) = 1
    End Sub
    ''' <summary>
    ''' Places the given color at 0 and white at 1.
    ''' </summary>
    Public Sub SetColorToWhiteStops(ByRef Grad As GradientStructure, ByRef Color1 As Color)
        Grad.Version = 0
        Grad.N = 2
        ReDim Grad.Color(Grad.N)
        Grad.Color(1) = Color1
        Grad.Color(2) = System.Drawing.Color.White
        ReDim Grad.Position(Grad.N)
        Grad.Position(1) = 0
        Grad.Position(2) = 1
    End Sub
#End Region

    ''' <summary>
    ''' Draws a sample of the line and symbol format onto the split button's image. Any failure
    ''' while drawing is swallowed, which leaves the button's previous image in place.
    ''' </summary>
    Public Sub DrawSymbolLinePreview(ByVal LinePrimaryFormat As LineGroupsStructure, ByRef cmdLineColor As SplitButton, ByRef SymbolFmt As SymbolGroupsStructure)
        Dim P8 As LinePointsStructure
        Dim Pen1 As System.Drawing.Pen

        Pen1 = New System.Drawing.Pen(System.Drawing.Color.Black)
        ' Left alignment keeps the preview at the left of the button, clear of the 26 pixels left
        ' free at the right end of the line.
        cmdLineColor.ImageAlign = ContentAlignment.MiddleLeft

        Try
            Dim TempImage As Bitmap
            Dim TempG As Graphics
            Dim Index As Integer
            Index = 1
            P8.X1 = 5
            ' Example: a button 100 wide and 24 high gives a line from x 5 to x 69 at y 11, which
            ' ends 31 pixels short of the right edge (the inset of 5 plus 26).
            P8.Y1 = cmdLineColor.Height / 2 - 1
            P8.X2 = cmdLineColor.Width - (P8.X1) - 26
            P8.Y2 = P8.Y1
            P8.BX1 = 0
            P8.BY1 = 0
            P8.BX2 = cmdLineColor.Width
            P8.BY2 = cmdLineColor.Height
            ' The pen, points and symbol format go to GraphicsHelpers.CreateSymbolArrowPen before
            ' drawing. The drawn line therefore shows whatever that call sets on Pen1.
            GraphicsHelpers.CreateSymbolArrowPen(0, LinePrimaryFormat, P8, Pen1, SymbolFmt)
            ' The bitmap is 2 pixels smaller than the button in each direction. A button 2 pixels
            ' or less in either direction gives a zero size, which makes the Bitmap constructor
            ' throw an ArgumentException that the empty Catch absorbs.
            TempImage = New Bitmap(cmdLineColor.Width - 2, cmdLineColor.Height - 2)
            TempG = Graphics.FromImage(TempImage)
            Try
                TempG.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                ' Y1 is used for both ends, so the line is always horizontal whatever Y2 holds.
                TempG.DrawLine(Pen1, P8.X1, P8.Y1, P8.X2, P8.Y1)
            Finally
                If Not TempG Is Nothing Then TempG.Dispose()
            End Try
            ' The button now holds the bitmap, and it is not disposed here.
            cmdLineColor.Image = TempImage
        Catch
        Finally
            ' The pen is disposed in Finally, so it is released even when drawing throws.
            Pen1.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Index picks the line format to preview. The value -1 switches the button mode, 0 keeps
    ''' LineFmt as passed, and 1 to 100 copy a stored format into the current group. Any other value
    ''' also leaves LineFmt unchanged, but the line is still drawn.
    ''' </summary>
    Public Sub DrawLineStyleButton(ByVal Index As Integer, ByRef cmdLineColor As SplitButton, ByVal LineFmt As LineGroupsStructure)
        Dim P8 As LinePointsStructure
        Dim Pen1 As System.Drawing.Pen

        Pen1 = New System.Drawing.Pen(System.Drawing.Color.Black)
        cmdLineColor.ImageAlign = ContentAlignment.MiddleLeft
        Select Case Index
            Case -1
                ConfigureButtonMode(0, cmdLineColor)
            Case 0
            Case Else
                Select Case Index
                    Case 1 To 60
                        ' AppHelpers.DeepClone keeps later changes to the group from reaching the
                        ' shared column settings. The groups are re-sorted after each copy.
                        LineFmt.Group(LineFmt.Grp) = AppHelpers.DeepClone(AppGlobals.ColumnSettings.PrimaryFormats(Index))
                        RenderHelpers.SortLineGroups(LineFmt)
                    Case 61 To 80
                        ' Index minus 60 maps 61 to 80 onto tertiary formats 1 to 20. For example,
                        ' Index 61 reads TertiaryFormats(1).
                        LineFmt.Group(LineFmt.Grp) = AppHelpers.DeepClone(AppGlobals.ColumnSettings.TertiaryFormats(Index - 60))
                        RenderHelpers.SortLineGroups(LineFmt)
                    Case 81 To 100
                        ' Index minus 80 maps 81 to 100 onto secondary formats 1 to 20.
                        LineFmt.Group(LineFmt.Grp) = AppHelpers.DeepClone(AppGlobals.ColumnSettings.SecondaryFormats(Index - 80))
                        RenderHelpers.SortLineGroups(LineFmt)
                End Select
        End Select
        Try
            Dim TempImage As Bitmap
            Dim TempG As Graphics
            Dim Index1 As Integer
            Index1 = 1
            ' The inset here is 7 rather than the 5 used by DrawSymbolLinePreview. For example, a
            ' 100-wide button gives a line from x 7 to x 67.
            P8.X1 = 7
            P8.Y1 = cmdLineColor.Height / 2 - 1
            P8.X2 = cmdLineColor.Width - (P8.X1) - 26
            P8.Y2 = P8.Y1
            P8.BX1 = 0
            P8.BY1 = 0
            P8.BX2 = cmdLineColor.Width
            P8.BY2 = cmdLineColor.Height
            ' ApplyLineGroupStyle runs first. Width, both end caps and the dash pattern are then
            ' set from the current group's Style, so these values override anything it put on
            ' Pen1.
            ApplyLineGroupStyle(0, LineFmt, P8, Pen1)
            With LineFmt.Group(LineFmt.Grp).Style
                Pen1.Width = .Width
                ' Cap index 0 sets the start of the line and index 1 sets the end.
                ApplyLineCap(0, .BeginArrow, Pen1)
                ApplyLineCap(1, .EndArrow, Pen1)
                ApplyDashPattern(.Pattern.PatternChoice, Pen1)
            End With
            TempImage = New Bitmap(cmdLineColor.Width - 2, cmdLineColor.Height - 2)
            TempG = Graphics.FromImage(TempImage)
            Try
                TempG.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                TempG.DrawLine(Pen1, P8.X1, P8.Y1, P8.X2, P8.Y1)
            Finally
                If Not TempG Is Nothing Then TempG.Dispose()
            End Try
            ' As in DrawSymbolLinePreview, the button keeps the bitmap and a failure anywhere
            ' above leaves the old image in place.
            cmdLineColor.Image = TempImage
        Catch
        Finally
            Pen1.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Draws a full-size line sample framed by a border into Pic. It reads group 0 instead of the
    ''' current group, and nothing here catches exceptions.
    ''' </summary>
    Public Sub RenderLineBitmap(ByVal Height As Integer, ByVal Width As Integer, ByVal YPosition As Integer, ByVal Color As Color, ByVal BorderWidth As Integer, ByVal LineFmt As LineGroupsStructure, ByRef Pic As Image)
        Dim TempImage As Bitmap
        Dim TempG As Graphics
        Dim Pens As Pen
        Dim P8 As LinePointsStructure
        Dim Pen1 As System.Drawing.Pen

        Pen1 = New System.Drawing.Pen(System.Drawing.Color.Black)
        ' YPosition serves as both the left inset and the line height. For example, Width 100,
        ' Height 20 and YPosition 10 give a line from (10,9) to (88,9).
        P8.X1 = YPosition
        P8.Y1 = YPosition - 1
        P8.X2 = Width - YPosition - 2
        P8.Y2 = YPosition - 1
        P8.BX1 = 0
        P8.BY1 = 0
        P8.BX2 = Width
        P8.BY2 = Height
        ApplyLineGroupStyle(0, LineFmt, P8, Pen1)
        ' Width, caps and dash pattern are applied after ApplyLineGroupStyle, so group 0's Style
        ' decides them.
        With LineFmt.Group(0).Style
            Pen1.Width = .Width
            ApplyLineCap(0, .BeginArrow, Pen1)
            ApplyLineCap(1, .EndArrow, Pen1)
            ApplyDashPattern(.Pattern.PatternChoice, Pen1)
        End With
        TempImage = New Bitmap(Width, Height)
        TempG = Graphics.FromImage(TempImage)
        Try
            TempG.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            TempG.DrawLine(Pen1, P8.X1, P8.Y1, P8.X2, P8.Y1)
            ' The border pen uses the caller's color and width, independent of the line format.
            Pens = New Pen(Color, BorderWidth)
            Try
                ' Drawing Width-1 by Height-1 keeps a 1-pixel border inside the bitmap. With a
                ' wider pen, part of the stroke falls outside and is clipped.
                TempG.DrawRectangle(Pens, 0, 0, Width - 1, Height - 1)
            Finally
                If Not Pens Is Nothing Then Pens.Dispose()
            End Try
        Finally
            If Not TempG Is Nothing Then TempG.Dispose()
        End Try
        ' Pic receives the new bitmap, so the caller becomes responsible for disposing it.
        Pic = TempImage
        Pen1.Dispose()
    End Sub

End Module
End Namespace
