' Builds small preview bitmaps for chart styling controls and fills the swatch grids of drop-down
' buttons. DrawAxisTickmarks and DrawPreviewIcon work the same way: they set up endpoints and a
' bounds box in a LinePointsStructure, let a helper style the pen from a line group, and only then
' draw. The Configure methods first apply the shared theme and set the grid layout. Then they
' render one image per color or fill into B.DDWT.B(n). The index n is 1-based and runs on without
' a gap from one source list to the next.
Imports System.Drawing.Drawing2D
Imports Controls

Namespace Charting
Partial Module PlotHelpers

#Region "Symbol"
    '*********************************************************************************************************************
    Public Sub DrawAxisTickmarks(ByVal Group As Integer, ByVal Xc As Integer, ByVal Yc As Integer, ByRef S As LineGroupsStructure, ByRef A As TickmarkStructure, ByRef Bmp As Bitmap)
        ' G is released in the Finally block, so it is freed even if styling or drawing throws;
        ' the pens are disposed only after the Try block ends.
        Dim G As Graphics = Graphics.FromImage(Bmp)
        Dim P1 As Pen = New Pen(Color.Black)

        Dim S1 As LineGroupsStructure
        Dim Points As LinePointsStructure
        Dim A1 As Pen = New Pen(Color.Black)
        S1 = New LineGroupsStructure
        Points = New LinePointsStructure

        ' S1 is a scratch line group, so styling the tick never writes into the caller's S; it
        ' takes S.Grp so that Group(S1.Grp) and Group(S.Grp) address the same slot index.
        InitGroupsWithColor(1, 1, 0, 0, 1, 1, Color.Black, S1)
        S1.Grp = S.Grp

        If (A.AxisFill = 0) Then
            ' When AxisFill is 0 the tick borrows the line group's fill and transparency.
            ' Otherwise it uses its own TickFill and transparency, as the chart draws it.
            S1.Group(S1.Grp).Fill = AppHelpers.DeepClone(S.Group(S.Grp).Fill)
            S1.Group(S1.Grp).Transparency = S.Group(S.Grp).Transparency
        Else : S1.Group(S1.Grp).Fill = AppHelpers.DeepClone(A.TickFill) : S1.Group(S1.Grp).Transparency = A.Transparency
        End If

        P1.Width = S.Group(S.Grp).Style.Width
        A1.Width = A.Width

        Try
            ' Group 1 draws a vertical tick and any other value draws a horizontal one, centered
            ' in Xc by Yc. For example, with Xc=20, Yc=30 and Length=10 the vertical tick runs
            ' from (9,10) to (9,20).
            If (Group = 1) Then
                S1.DisplayOrientation = 1
                ' The style width is set to the tick width before ApplyLineGroupStyle reads S1, so
                ' the tick uses A.Width and not the line group's width.
                S1.Group(S1.Grp).Style.Width = A.Width
                Points.X1 = Xc / 2 - 1
                Points.Y1 = Yc / 2 - A.Length / 2
                Points.X2 = Points.X1
                Points.Y2 = Points.Y1 + A.Length
                ' The bounds box handed to ApplyLineGroupStyle is the tick line itself, not the
                ' whole bitmap.
                Points.BX1 = Points.X1
                Points.BX2 = Points.X2
                Points.BY1 = Points.Y1
                Points.BY2 = Points.Y2

                ' ApplyLineGroupStyle configures A1 from S1 and the orientation, so it must run
                ' before DrawLine or the tick is drawn with a plain black pen.
                ApplyLineGroupStyle(S1.DisplayOrientation, S1, Points, A1)
                G.DrawLine(A1, Points.X1, Points.Y1, Points.X2, Points.Y2)
            Else
                S1.DisplayOrientation = 0
                S1.Group(S1.Grp).Style.Width = A.Width
                Points.X1 = Xc / 2 - A.Length / 2
                Points.Y1 = Yc / 2 - 1
                Points.X2 = Points.X1 + A.Length
                Points.Y2 = Points.Y1
                Points.BX1 = Points.X1
                Points.BX2 = Points.X2
                Points.BY1 = Points.Y1
                Points.BY2 = Points.Y2

                ApplyLineGroupStyle(S1.DisplayOrientation, S1, Points, A1)
                G.DrawLine(A1, Points.X1, Points.Y1, Points.X2, Points.Y2)
            End If
        Finally
            If Not G Is Nothing Then G.Dispose()
        End Try

        P1.Dispose()
        A1.Dispose()
    End Sub
    '*********************************************************************************************************************
    Public Sub DrawPreviewIcon(ByRef Box As PictureBox, ByVal LineGroups As LineGroupsStructure, ByRef SymbolGroups As SymbolGroupsStructure)
        Dim Bmp As Bitmap
        Dim W, H, K As Single
        Dim Points As LinePointsStructure
        ' The bitmap is 2 pixels smaller than the box in each direction, and K is a margin of one
        ' sixth of that width. A box of 62x50 gives W=60, H=48 and K=10. A box of 2 pixels or less
        ' in either direction makes the Bitmap constructor throw.
        W = Box.Width - 2
        H = Box.Height - 2
        K = W / 6

        Dim A As Integer = CType(W / 6, Integer)

        ' The pen width comes from group 0's style but is never below 1, so a zero width still
        ' yields a visible line.
        Dim Pen2 As New Pen(Color.Black, SpecialFunctions.Maximum(LineGroups.Group(0).Style.Width, 1))


        Bmp = New Bitmap(CInt(W), CInt(H))
        Dim G As Graphics = Graphics.FromImage(Bmp)
        Try
            G.SmoothingMode = SmoothingMode.AntiAlias

            Dim SX1, SX2, SY1, SY2 As Single
            Dim Sides As Integer
            SX1 = K
            SX2 = W - K
            SY2 = K
            SY1 = H - K
            ' The bounds box covers the whole bitmap and stays the same for all three
            ' CreateSymbolArrowPen calls.
            Points.BX1 = 0
            Points.BY1 = 0
            Points.BX2 = W
            Points.BY2 = H

            ' With W=60, H=48 and K=10 the vertical line runs from (10,38) up to (10,10), and the
            ' horizontal line from (10,38) to (50,38).
            Points.X1 = SX1
            Points.X2 = SX1
            Points.Y1 = SY1
            Points.Y2 = SY2

            ' The first argument is the orientation, 1 for vertical, 0 for horizontal and 2 for
            ' the diagonal. Pen2 is reconfigured for each line, so every call must directly
            ' precede its DrawLine.
            GraphicsHelpers.CreateSymbolArrowPen(1, LineGroups, Points, Pen2, SymbolGroups)
            G.DrawLine(Pen2, SX1, SY1, SX1, SY2)

            Points.X1 = SX1
            Points.X2 = SX2
            Points.Y1 = SY1
            Points.Y2 = SY1

            GraphicsHelpers.CreateSymbolArrowPen(0, LineGroups, Points, Pen2, SymbolGroups)
            G.DrawLine(Pen2, SX1, SY1, SX2, SY1)

            '*********go in 
            Sides = 15
            ' The diagonal is inset 15 pixels from the margin box on every side. With the numbers
            ' above it runs from (25,23) to (35,25). When W is below 45, 2*K + 30 exceeds W, so
            ' SX1 passes SX2 and the diagonal is drawn right to left.
            SX1 = SX1 + Sides
            SX2 = SX2 - Sides
            SY1 = SY1 - Sides
            SY2 = SY2 + Sides

            Points.X1 = SX1
            Points.X2 = SX2
            Points.Y1 = SY1
            Points.Y2 = SY2

            GraphicsHelpers.CreateSymbolArrowPen(2, LineGroups, Points, Pen2, SymbolGroups)
            G.DrawLine(Pen2, SX1, SY1, SX2, SY2)
        Finally
            If Not G Is Nothing Then G.Dispose()
        End Try

        ' Bmp is not disposed here because the PictureBox goes on displaying it.
        Box.Image = Bmp

        Pen2.Dispose()

    End Sub
    '*********************************************************************************************************************
    Public Sub DrawSymbolAt(ByRef StartPoint As Point, ByRef S As SymbolStructure, ByRef G As Graphics)

    End Sub
    '*********************************************************************************************************************
#End Region

#Region "DDWT"
    '*********************************************************************************************************************
    Public Sub ConfigureSplitButtonFills(ByRef B As SplitButton)
        Dim I, J, K As Integer
        Dim FS As New FillStructure
        ' The theme is applied first, so the layout values set below override whatever it sets.
        ApplyDropDownTheme(B)

        With B
            .DDWT.ButtonHeightInc = 7
            .DDWT.ButtonWidthInc = 7
            ' 70 buttons in 10 columns give a grid of 7 rows. The three color lists together must
            ' fit in these 70 slots.
            .DDWT.ButtonCount = 70
            .DDWT.ColumnCount = 10
            .DDWT.ButtonHeight = 26
            .DDWT.ButtonWidth = 26
            .DDWT.CustomButtonText = "Custom Fill Color . . ."
            .DDWT.LabelLayoutString = "FF{WT}"
            .DDWT.LabelTextString = "Select one of the fixed fill colors below:"
            .DDWT.CustomButtonHeight = 26
            .DDWT.CustomButtonImageAlign = ContentAlignment.MiddleLeft
            .DDWT.CustomButtonPadding.All = 0
        End With

        ' K and I1 both hold 25 and are passed as the second and third arguments of every
        ' RenderSwatchImage call in this method.
        K = 25
        Dim I1 As Integer
        I1 = K

        For I = 1 To AppGlobals.GridSettings.ColorCount
            ' Only SolidColor and BrushType are replaced. Every other fill field comes from
            ' ChartSettings.Fills(1).
            FS = AppHelpers.DeepClone(AppGlobals.ChartSettings.Fills(1))
            ' Each entry is a packed ARGB integer, so its alpha channel carries over into the
            ' swatch.
            FS.SolidColor = Color.FromArgb(AppGlobals.GridSettings.ArgbColors(I))
            FS.BrushType = 1
            PlotHelpers.RenderSwatchImage(0, K, I1, Color.LightGray, FS, B.DDWT.B(I).Image)
        Next I
        For I = 1 To AppGlobals.GridSettings.SecondaryCount
            FS = AppHelpers.DeepClone(AppGlobals.ChartSettings.Fills(1))
            FS.SolidColor = Color.FromArgb(AppGlobals.GridSettings.SecondaryFormats(I))
            FS.BrushType = 1
            ' Secondary colors follow the primary ones without a gap. With counts of 40, 20 and
            ' 10, they take slots 41 to 60 and tertiary colors take 61 to 70.
            PlotHelpers.RenderSwatchImage(0, K, I1, Color.LightGray, FS, B.DDWT.B(I + AppGlobals.GridSettings.ColorCount).Image)
        Next I
        For J = 1 To AppGlobals.GridSettings.TertiaryCount
            FS = AppHelpers.DeepClone(AppGlobals.ChartSettings.Fills(1))
            FS.SolidColor = Color.FromArgb(AppGlobals.GridSettings.TertiaryFormats(J))
            FS.BrushType = 1
            PlotHelpers.RenderSwatchImage(0, K, I1, Color.LightGray, FS, B.DDWT.B(J + AppGlobals.GridSettings.ColorCount + AppGlobals.GridSettings.SecondaryCount).Image)
        Next J

    End Sub
    Public Sub ConfigureDropDownButton(ByRef B As DropDownButton)
        Dim I As Integer
        With B
            ' The 41 buttons in 5 columns match the loop below, which draws icons 0 to 40.
            .ButtonCount = 41
            .ColumnCount = 5
            .ButtonHeight = 24
            .ButtonWidth = 30
            .ButtonLayoutString = "X{BC}A{BT}"
            .SeparatorHeight = 0
            .BorderWidth = 1
            .CustomButtonShow = False
        End With

        I = 0
        Do
            DrawSeparatorIconSized(I, False, B.ButtonWidth, B.ButtonHeight, B.DDWT.B(I + 1).Image)
            I = I + 1
        Loop Until I > 40

    End Sub

    Public Sub ConfigureButtonColors(ByRef B As SplitButton)
        Dim I, J, K As Integer

        K = 25
        Dim I1 As Integer
        I1 = K

        ApplyDropDownTheme(B)
        With B
            .DDWT.ButtonHeightInc = 7
            .DDWT.ButtonWidthInc = 7
            ' The grid has 100 slots, and the fill, alt-fill and extra-fill counts together must
            ' not exceed them.
            .DDWT.ButtonCount = 100
            .DDWT.ColumnCount = 10
            .DDWT.ButtonHeight = 26
            .DDWT.ButtonWidth = 26
            .DDWT.CustomButtonText = "Custom Fill Color . . ."
            .DDWT.LabelLayoutString = "FF{WT}"
            .DDWT.LabelTextString = "Select one of the fixed fill colors below:"
            .DDWT.CustomButtonHeight = 26
            .DDWT.CustomButtonImageAlign = ContentAlignment.MiddleLeft
            .DDWT.CustomButtonPadding.All = 0
        End With
        For I = 1 To AppGlobals.ChartSettings.FillCount
            ' Unlike the solid-color lists, the stored fill structures are rendered as they are,
            ' with 1 as the first argument instead of 0.
            PlotHelpers.RenderSwatchImage(1, K, I1, Color.LightGray, AppGlobals.ChartSettings.Fills(I), B.DDWT.B(I).Image)
        Next I
        For J = 1 To AppGlobals.ChartSettings.AltFillCount
            ' Alt fills follow the primary fills, and extra fills follow both, so every list lands
            ' in its own contiguous range of slots.
            PlotHelpers.RenderSwatchImage(1, K, I1, Color.LightGray, AppGlobals.ChartSettings.AltFills(J), B.DDWT.B(AppGlobals.ChartSettings.FillCount + J).Image)
        Next J
        For J = 1 To AppGlobals.ChartSettings.ExtraFillCount
            PlotHelpers.RenderSwatchImage(1, K, I1, Color.LightGray, AppGlobals.ChartSettings.ExtraFills(J), B.DDWT.B(AppGlobals.ChartSettings.FillCount + AppGlobals.ChartSettings.AltFillCount + J).Image)
        Next J

    End Sub

    ''' <summary>
    ''' Repeats the SplitButton overload for a DropDownButton, with the same layout, the same
    ''' sources and the same slot order.
    ''' </summary>
    Public Sub ConfigureButtonColors(ByRef B As DropDownButton)
        Dim I, J, K As Integer

        K = 25
        Dim I1 As Integer
        I1 = K

        ApplyDropDownTheme(B)
        With B
            .DDWT.ButtonHeightInc = 7
            .DDWT.ButtonWidthInc = 7
            .DDWT.ButtonCount = 100
            .DDWT.ColumnCount = 10
            .DDWT.ButtonHeight = 26
            .DDWT.ButtonWidth = 26
            .DDWT.CustomButtonText = "Custom Fill Color . . ."
            .DDWT.LabelLayoutString = "FF{WT}"
            .DDWT.LabelTextString = "Select one of the fixed fill colors below:"
            .DDWT.CustomButtonHeight = 26
            .DDWT.CustomButtonImageAlign = ContentAlignment.MiddleLeft
            .DDWT.CustomButtonPadding.All = 0
        End With
        For I = 1 To AppGlobals.ChartSettings.FillCount
            PlotHelpers.RenderSwatchImage(1, K, I1, Color.LightGray, AppGlobals.ChartSettings.Fills(I), B.DDWT.B(I).Image)
        Next I
        For J = 1 To AppGlobals.ChartSettings.AltFillCount
            PlotHelpers.RenderSwatchImage(1, K, I1, Color.LightGray, AppGlobals.ChartSettings.AltFills(J), B.DDWT.B(AppGlobals.ChartSettings.FillCount + J).Image)
        Next J
        For J = 1 To AppGlobals.ChartSettings.ExtraFillCount
            PlotHelpers.RenderSwatchImage(1, K, I1, Color.LightGray, AppGlobals.ChartSettings.ExtraFills(J), B.DDWT.B(AppGlobals.ChartSettings.FillCount + AppGlobals.ChartSettings.AltFillCount + J).Image)
        Next J

    End Sub
    '*********************************************************************************************************************
    Public Sub ConfigureAltSplitButton(ByRef B As SplitButton)
        Dim I, J As Integer

        ApplyDropDownTheme(B)
        With B
            .DDWT.ButtonHeightInc = 7
            .DDWT.ButtonWidthInc = 7
            ' No custom button text is set here, unlike in ConfigureSplitButtonFills.
            .DDWT.ButtonCount = 70
            .DDWT.ColumnCount = 10
            .DDWT.ButtonHeight = 26
            .DDWT.ButtonWidth = 26
            .DDWT.LabelLayoutString = "FF{WT}"
            .DDWT.LabelTextString = "&Fill Color . . ."
            .DDWT.CustomButtonHeight = 26
            .DDWT.CustomButtonImageAlign = ContentAlignment.MiddleLeft
            .DDWT.CustomButtonPadding.All = 0
        End With

        Dim K, I1 As Integer
        K = 25
        I1 = K


        For I = 1 To AppGlobals.PrintSettings.PrimaryCount
            ' Print-settings formats are converted with ToFillStructure before rendering. The
            ' primary, secondary and tertiary formats then fill consecutive slots, as the other
            ' methods do.
            PlotHelpers.RenderSwatchImage(0, K, I1, Color.LightGray, RenderHelpers.ToFillStructure(AppGlobals.PrintSettings.PrimaryFormats(I)), B.DDWT.B(I).Image)
        Next I

        For J = 1 To AppGlobals.PrintSettings.SecondaryCount
            PlotHelpers.RenderSwatchImage(0, K, I1, Color.LightGray, RenderHelpers.ToFillStructure(AppGlobals.PrintSettings.SecondaryFormats(J)), B.DDWT.B(J + AppGlobals.PrintSettings.PrimaryCount).Image)
        Next J
        For J = 1 To AppGlobals.PrintSettings.TertiaryCount
            PlotHelpers.RenderSwatchImage(0, K, I1, Color.LightGray, RenderHelpers.ToFillStructure(AppGlobals.PrintSettings.TertiaryFormats(J)), B.DDWT.B(J + AppGlobals.PrintSettings.PrimaryCount + AppGlobals.PrintSettings.SecondaryCount).Image)
        Next J

    End Sub
    '*********************************************************************************************************************
#End Region


End Module
End Namespace
