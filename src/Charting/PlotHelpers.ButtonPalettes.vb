' Builds the contents of drop-down and split-button grids by drawing one preview image into each
' indexed entry of DDWT.B, taking formats, codes and counts from the shared AppGlobals settings.
' Most routines follow the same order: apply the drop-down theme, set grid geometry and label
' strings on DDWT, then loop over one or more format lists and render each into its slot. When a
' settings object has primary, tertiary and secondary lists, their slots follow one another in
' that order, starting at 1. MatchesAny supports the mode checks, and GradientsEqual compares two
' gradient structures item by item.
Option Strict Off
Option Explicit On
Namespace Charting
Partial Module PlotHelpers
    ''' <summary>
    ''' Fills a 10-column grid with square swatches from the PrintSettings lists. ButtonCount is set
    ''' to 70 here, but the loops write as many slots as the three list counts add up to.
    ''' </summary>
    Public Sub FillStandardPalette(ByRef button As Controls.DropDownButton)
        ApplyDropDownTheme(button)
        Dim swatchWidth As Integer
        Dim swatchHeight As Integer
        Dim primaryIndex As Integer
        Dim tertiaryIndex As Integer
        Dim secondaryIndex As Integer
        With button
            .DDWT.ButtonHeightInc = 7
            .DDWT.ButtonWidthInc = 7
            .DDWT.ButtonCount = 70
            .DDWT.ColumnCount = 10
            .DDWT.ButtonHeight = 26
            .DDWT.ButtonWidth = 26
            .DDWT.LabelLayoutString = StringTable5.GetResourceId(322473)
            .DDWT.LabelTextString = StringTable5.GetResourceId(322729)
            .DDWT.CustomButtonHeight = 26
            .DDWT.CustomButtonImageAlign = ContentAlignment.MiddleLeft
            .DDWT.CustomButtonPadding.All = 0
        End With
        ' The swatch is drawn at 25 by 25, one less than the 26 set for ButtonWidth and
        ' ButtonHeight.
        swatchWidth = 25
        swatchHeight = swatchWidth
        For primaryIndex = 1 To AppGlobals.PrintSettings.PrimaryCount
            Call RenderSwatchImage(0, swatchWidth, swatchHeight, Color.LightGray, RenderHelpers.ToFillStructure(AppGlobals.PrintSettings.PrimaryFormats(primaryIndex)), button.DDWT.B(primaryIndex).Image)
        Next primaryIndex
        ' Tertiary slots start after the primary block. For example, with PrimaryCount 12,
        ' tertiary item 1 lands in slot 13.
        For tertiaryIndex = 1 To AppGlobals.PrintSettings.TertiaryCount
            Call RenderSwatchImage(0, swatchWidth, swatchHeight, Color.LightGray, RenderHelpers.ToFillStructure(AppGlobals.PrintSettings.TertiaryFormats(tertiaryIndex)), button.DDWT.B(tertiaryIndex + AppGlobals.PrintSettings.PrimaryCount).Image)
        Next tertiaryIndex
        ' Secondary slots are offset by both earlier blocks. With PrimaryCount 12 and
        ' TertiaryCount 8, secondary item 1 goes to slot 21.
        For secondaryIndex = 1 To AppGlobals.PrintSettings.SecondaryCount
            Call RenderSwatchImage(0, swatchWidth, swatchHeight, Color.LightGray, RenderHelpers.ToFillStructure(AppGlobals.PrintSettings.SecondaryFormats(secondaryIndex)), button.DDWT.B(secondaryIndex + AppGlobals.PrintSettings.PrimaryCount + AppGlobals.PrintSettings.TertiaryCount).Image)
        Next secondaryIndex
    End Sub
    ''' <summary>
    ''' The mode decides which parts are rebuilt. Modes 0 and 3 set the layout and draw all three
    ''' blocks. Mode 2 redraws only the tertiary block and mode 1 only the secondary block, without
    ''' touching layout or theme. Any other value does nothing.
    ''' </summary>
    Public Sub ConfigureButtonMode(ByVal mode As Integer, ByRef button As Controls.SplitButton)
        Dim height As Integer = 20
        Dim width As Integer = 60
        Dim margin As Integer = 2
        Dim primaryIndex As Integer
        Dim tertiaryIndex As Integer
        Dim secondaryIndex As Integer
        ' Or evaluates both comparisons, which is harmless here because neither has side effects.
        If mode = 0 Or mode = 3 Then
            ApplyDropDownTheme(button)
            With button
                .DDWT.ButtonHeightInc = 7
                .DDWT.ButtonWidthInc = 7
                .DDWT.ButtonCount = 100
                .DDWT.ColumnCount = 10
                .DDWT.ButtonHeight = 21
                .DDWT.ButtonWidth = 61
                ' Only mode 0 sets text and geometry for the custom button. Mode 3 takes the Case
                ' Else branch and hides it.
                Select Case mode
                    Case 0
                        .DDWT.CustomButtonText = StringTable5.GetResourceId(322828)
                        .DDWT.CustomButtonHeight = 26
                        .DDWT.CustomButtonImageAlign = ContentAlignment.MiddleLeft
                        .DDWT.CustomButtonPadding.All = 0
                    Case Else : .DDWT.CustomButtonShow = False
                End Select
                .DDWT.LabelLayoutString = StringTable5.GetResourceId(322592)
                .DDWT.LabelTextString = StringTable5.GetResourceId(322857)
            End With
            For primaryIndex = 1 To AppGlobals.ColumnSettings.PrimaryCount
                RenderArrowImage(height, width, margin, Color.LightGray, 1, AppGlobals.ColumnSettings.PrimaryFormats(primaryIndex), button.DDWT.B(primaryIndex).Image)
            Next primaryIndex
        End If
        ' For mode 2: the first If is false, MatchesAny(2, 0, 3, 2) is true, and MatchesAny(2, 0,
        ' 3, 1) is false. So only tertiary slots from PrimaryCount + 1 onward are redrawn, while
        ' primary slots keep their existing images.
        If MatchesAny(mode, 0, 3, 2) Then
            For tertiaryIndex = 1 To AppGlobals.ColumnSettings.TertiaryCount
                ' Tertiary buttons come straight after the primary block.
                RenderArrowImage(height, width, margin, Color.LightGray, 1, AppGlobals.ColumnSettings.TertiaryFormats(tertiaryIndex), button.DDWT.B(AppGlobals.ColumnSettings.PrimaryCount + tertiaryIndex).Image)
            Next tertiaryIndex
        End If
        ' Secondary slots begin at PrimaryCount + TertiaryCount + 1 even in mode 1, so the offsets
        ' depend on the current counts of the lists that are not redrawn.
        If MatchesAny(mode, 0, 3, 1) Then
            For secondaryIndex = 1 To AppGlobals.ColumnSettings.SecondaryCount
                RenderArrowImage(height, width, margin, Color.LightGray, 1, AppGlobals.ColumnSettings.SecondaryFormats(secondaryIndex), button.DDWT.B(AppGlobals.ColumnSettings.PrimaryCount + AppGlobals.ColumnSettings.TertiaryCount + secondaryIndex).Image)
            Next secondaryIndex
        End If
    End Sub
    ''' <summary>
    ''' Behaves the same as the SplitButton overload, taking a DropDownButton instead. Both read
    ''' ColumnSettings, so changes to the slot layout have to be made in both.
    ''' </summary>
    Public Sub ConfigureButtonMode(ByVal mode As Integer, ByRef button As Controls.DropDownButton)
        Dim height As Integer = 20
        Dim width As Integer = 60
        Dim margin As Integer = 2
        Dim primaryIndex As Integer
        Dim tertiaryIndex As Integer
        Dim secondaryIndex As Integer
        If mode = 0 Or mode = 3 Then
            ApplyDropDownTheme(button)
            With button
                .DDWT.ButtonHeightInc = 7
                .DDWT.ButtonWidthInc = 7
                .DDWT.ButtonCount = 100
                .DDWT.ColumnCount = 10
                .DDWT.ButtonHeight = 21
                .DDWT.ButtonWidth = 61
                Select Case mode
                    Case 0
                        .DDWT.CustomButtonText = StringTable5.GetResourceId(322828)
                        .DDWT.CustomButtonHeight = 26
                        .DDWT.CustomButtonImageAlign = ContentAlignment.MiddleLeft
                        .DDWT.CustomButtonPadding.All = 0
                    Case Else : .DDWT.CustomButtonShow = False
                End Select
                .DDWT.LabelLayoutString = StringTable5.GetResourceId(322592)
                .DDWT.LabelTextString = StringTable5.GetResourceId(322857)
            End With
            For primaryIndex = 1 To AppGlobals.ColumnSettings.PrimaryCount
                RenderArrowImage(height, width, margin, Color.LightGray, 1, AppGlobals.ColumnSettings.PrimaryFormats(primaryIndex), button.DDWT.B(primaryIndex).Image)
            Next primaryIndex
        End If
        ' Tertiary slots follow the primary block here as well, at PrimaryCount + tertiaryIndex.
        If MatchesAny(mode, 0, 3, 2) Then
            For tertiaryIndex = 1 To AppGlobals.ColumnSettings.TertiaryCount
                RenderArrowImage(height, width, margin, Color.LightGray, 1, AppGlobals.ColumnSettings.TertiaryFormats(tertiaryIndex), button.DDWT.B(AppGlobals.ColumnSettings.PrimaryCount + tertiaryIndex).Image)
            Next tertiaryIndex
        End If
        If MatchesAny(mode, 0, 3, 1) Then
            For secondaryIndex = 1 To AppGlobals.ColumnSettings.SecondaryCount
                RenderArrowImage(height, width, margin, Color.LightGray, 1, AppGlobals.ColumnSettings.SecondaryFormats(secondaryIndex), button.DDWT.B(AppGlobals.ColumnSettings.PrimaryCount + AppGlobals.ColumnSettings.TertiaryCount + secondaryIndex).Image)
            Next secondaryIndex
        End If
    End Sub
    ''' <summary>
    ''' Sets layout properties directly on the button rather than on DDWT, then draws one arrow icon
    ''' per ExportSettings icon, with icon n going into slot n.
    ''' </summary>
    Public Sub ConfigureCompactMenu(ByRef button As Controls.DropDownButton)
        Dim iconIndex As Integer
        With button
            .ButtonCount = AppGlobals.ExportSettings.IconCount
            .ColumnCount = 5
            .ButtonHeight = 22
            .ButtonWidth = 150
            .SeparatorHeight = 0
            .BorderWidth = 1
            .CustomButtonShow = False
        End With
        ' An IconCount of zero or less skips the loop, leaving the grid with no images drawn.
        For iconIndex = 1 To AppGlobals.ExportSettings.IconCount
            DrawArrowIcon(iconIndex, button.DDWT.B(iconIndex).Image)
        Next iconIndex
    End Sub
    ''' <summary>
    ''' Renders 41 line images into a 5-column menu with no custom button.
    ''' </summary>
    Public Sub ConfigureNumberedMenu(ByRef button As Controls.DropDownButton)
        Dim lineIndex As Integer
        With button
            .ButtonCount = 41
            .ColumnCount = 5
            .ButtonHeight = 24
            .ButtonWidth = 30
            .ButtonLayoutString = StringTable5.GetResourceId(322710)
            .SeparatorHeight = 0
            .BorderWidth = 1
            .CustomButtonShow = False
        End With
        ' lineIndex runs 0 to 40 and is shifted by one, so the 41 images fill slots 1 through 41
        ' to match ButtonCount. Each bitmap takes its size from the ButtonWidth and ButtonHeight
        ' just set (30 by 24), so these must be assigned before the loop.
        For lineIndex = 0 To 40
            RenderLineBitmap(lineIndex, False, button.ButtonWidth, button.ButtonHeight, button.DDWT.B(lineIndex + 1).Image)
        Next lineIndex
    End Sub
    ''' <summary>
    ''' Draws ReportSettings symbols into a 10-column grid in primary, tertiary, secondary order,
    ''' with mode argument 0 passed to DrawSymbolByShape.
    ''' </summary>
    Public Sub ConfigureColorPalette(ByRef button As Controls.SplitButton)
        ApplyDropDownTheme(button)
        Dim primaryIndex As Integer
        Dim tertiaryIndex As Integer
        Dim secondaryIndex As Integer
        With button
            .DDWT.ButtonHeightInc = 7
            .DDWT.ButtonWidthInc = 7
            .DDWT.ButtonCount = 100
            .DDWT.ColumnCount = 10
            .DDWT.ButtonHeight = 26
            .DDWT.ButtonWidth = 26
            .DDWT.CustomButtonText = StringTable5.GetResourceId(322962)
            .DDWT.LabelLayoutString = StringTable5.GetResourceId(322997)
            .DDWT.LabelTextString = StringTable5.GetResourceId(323008)
            .DDWT.CustomButtonHeight = 26
            .DDWT.CustomButtonImageAlign = ContentAlignment.MiddleLeft
            .DDWT.CustomButtonPadding.All = 0
            ' ReDim uses the ButtonCount of 100 assigned above, so it must come after that line.
            ' It gives B an upper bound of 100 and discards whatever entries were there before.
            ReDim .DDWT.B(.DDWT.ButtonCount)
        End With
        ' With PrimaryCount 30, TertiaryCount 40 and SecondaryCount 30, the blocks occupy slots
        ' 1–30, 31–70 and 71–100.
        For primaryIndex = 1 To AppGlobals.ReportSettings.PrimaryCount
            AxisTextDrawing.DrawSymbolByShape(0, AppGlobals.ReportSettings.PrimaryFormats(primaryIndex), button.DDWT.B(primaryIndex).Image)
        Next primaryIndex
        For tertiaryIndex = 1 To AppGlobals.ReportSettings.TertiaryCount
            AxisTextDrawing.DrawSymbolByShape(0, AppGlobals.ReportSettings.TertiaryFormats(tertiaryIndex), button.DDWT.B(AppGlobals.ReportSettings.PrimaryCount + tertiaryIndex).Image)
        Next tertiaryIndex
        For secondaryIndex = 1 To AppGlobals.ReportSettings.SecondaryCount
            AxisTextDrawing.DrawSymbolByShape(0, AppGlobals.ReportSettings.SecondaryFormats(secondaryIndex), button.DDWT.B(AppGlobals.ReportSettings.PrimaryCount + AppGlobals.ReportSettings.TertiaryCount + secondaryIndex).Image)
        Next secondaryIndex
    End Sub
    ''' <summary>
    ''' Does the same work as the SplitButton overload, for a DropDownButton.
    ''' </summary>
    Public Sub ConfigureColorPalette(ByRef button As Controls.DropDownButton)
        ApplyDropDownTheme(button)
        Dim primaryIndex As Integer
        Dim tertiaryIndex As Integer
        Dim secondaryIndex As Integer
        With button
            .DDWT.ButtonHeightInc = 7
            .DDWT.ButtonWidthInc = 7
            .DDWT.ButtonCount = 100
            .DDWT.ColumnCount = 10
            .DDWT.ButtonHeight = 26
            .DDWT.ButtonWidth = 26
            .DDWT.CustomButtonText = StringTable5.GetResourceId(322962)
            .DDWT.LabelLayoutString = StringTable5.GetResourceId(322997)
            .DDWT.LabelTextString = StringTable5.GetResourceId(323008)
            .DDWT.CustomButtonHeight = 26
            .DDWT.CustomButtonImageAlign = ContentAlignment.MiddleLeft
            .DDWT.CustomButtonPadding.All = 0
            ' This follows the ButtonCount assignment for the same reason as in the SplitButton
            ' overload.
            ReDim .DDWT.B(.DDWT.ButtonCount)
        End With
        For primaryIndex = 1 To AppGlobals.ReportSettings.PrimaryCount
            AxisTextDrawing.DrawSymbolByShape(0, AppGlobals.ReportSettings.PrimaryFormats(primaryIndex), button.DDWT.B(primaryIndex).Image)
        Next primaryIndex
        For tertiaryIndex = 1 To AppGlobals.ReportSettings.TertiaryCount
            AxisTextDrawing.DrawSymbolByShape(0, AppGlobals.ReportSettings.TertiaryFormats(tertiaryIndex), button.DDWT.B(AppGlobals.ReportSettings.PrimaryCount + tertiaryIndex).Image)
        Next tertiaryIndex
        For secondaryIndex = 1 To AppGlobals.ReportSettings.SecondaryCount
            AxisTextDrawing.DrawSymbolByShape(0, AppGlobals.ReportSettings.SecondaryFormats(secondaryIndex), button.DDWT.B(AppGlobals.ReportSettings.PrimaryCount + AppGlobals.ReportSettings.TertiaryCount + secondaryIndex).Image)
        Next secondaryIndex
    End Sub
    ''' <summary>
    ''' Sizes the grid to the number of LayoutSettings codes and draws one symbol per code, with 9
    ''' columns and increments of 1.
    ''' </summary>
    Public Sub ConfigureGradientShape(ByRef button As Controls.SplitButton)
        ApplyDropDownTheme(button)
        Dim codeIndex As Integer
        With button
            .DDWT.ButtonHeightInc = 1
            .DDWT.ButtonWidthInc = 1
            ' ReDim below relies on this count, so B ends with an upper bound equal to CodeCount.
            .DDWT.ButtonCount = AppGlobals.LayoutSettings.CodeCount
            .DDWT.ColumnCount = 9
            .DDWT.ButtonHeight = 26
            .DDWT.ButtonWidth = 26
            .DDWT.CustomButtonText = StringTable5.GetResourceId(323095)
            .DDWT.LabelLayoutString = StringTable5.GetResourceId(323126)
            .DDWT.LabelTextString = StringTable5.GetResourceId(323137)
            .DDWT.CustomButtonHeight = 26
            .DDWT.CustomButtonImageAlign = ContentAlignment.MiddleLeft
            .DDWT.CustomButtonPadding.All = 0
            ReDim .DDWT.B(.DDWT.ButtonCount)
        End With
        ' One symbol structure is set up once. Only Shape.Value changes inside the loop, so every
        ' image shares the same font name, fill, border, radius and size.
        Dim symbol As Charting2.SymbolStructure
        symbol.Shape.FontName = StringTable5.GetResourceId(28276)
        symbol.Fill = AppHelpers.DeepClone(AppGlobals.ChartSettings.Fills(21))
        symbol.BorderColor = AppHelpers.DeepClone(Color.Black)
        symbol.Radius = AppGlobals.SingleScale
        symbol.BorderWidth = 0
        symbol.PcntSize = 100
        With button
            For codeIndex = 1 To AppGlobals.LayoutSettings.CodeCount
                symbol.Shape.Value = AppGlobals.LayoutSettings.Codes(codeIndex)
                ' Code n is drawn into slot n, with mode argument 2 rather than the 0 used by the
                ' palette routines.
                AxisTextDrawing.DrawSymbolByShape(2, symbol, .DDWT.B(codeIndex).Image)
            Next codeIndex
        End With
    End Sub
    ''' <summary>
    ''' Returns True when value equals first or second. Each Select sets the result independently,
    ''' so a match on either one is enough. For example, MatchesAny(3, 3, 5) is True and
    ''' MatchesAny(4, 3, 5) is False.
    ''' </summary>
    Public Function MatchesAny(ByVal value As Integer, ByVal first As Integer, ByVal second As Integer) As Boolean
        MatchesAny = False
        Select Case value
            Case first : MatchesAny = True
        End Select
        Select Case value
            Case second : MatchesAny = True
        End Select
    End Function ' 2 variables
    ''' <summary>
    ''' Works like the two-argument overload with a third candidate. ConfigureButtonMode uses it,
    ''' where MatchesAny(3, 0, 3, 1) is True through the second candidate.
    ''' </summary>
    Public Function MatchesAny(ByVal value As Integer, ByVal first As Integer, ByVal second As Integer, ByVal third As Integer) As Boolean
        MatchesAny = False
        Select Case value
            Case first : MatchesAny = True
        End Select
        Select Case value
            Case second : MatchesAny = True
        End Select
        Select Case value
            Case third : MatchesAny = True
        End Select
    End Function ' 3 variables
    ''' <summary>
    ''' Starts from True and falls to False on the first mismatch. When both N values are 0, both
    ''' loops are skipped and the result stays True.
    ''' </summary>
    Public Function GradientsEqual(ByRef first As Charting2.GradientStructure, ByRef second As Charting2.GradientStructure) As Boolean
        GradientsEqual = True
        ' A difference in N decides the result at once, so no element is read past the shorter
        ' structure's range.
        If first.N = second.N Then
            Dim positionIndex As Integer
            ' Positions are compared with exact inequality, so values differing only by rounding
            ' count as different. Exit For leaves this loop, but the color loop still runs
            ' afterward and cannot turn the result back to True.
            For positionIndex = 1 To first.N
                If first.Position(positionIndex) <> second.Position(positionIndex) Then
                    GradientsEqual = False
                    Exit For
                End If
            Next
            Dim colorIndex As Integer
            ' Colors are compared by ToArgb, so a named color and an ARGB color with the same
            ' components count as equal.
            For colorIndex = 1 To first.N
                If first.Color(colorIndex).ToArgb <> second.Color(colorIndex).ToArgb Then
                    GradientsEqual = False
                    Exit Function
                End If
            Next
        Else
            GradientsEqual = False
        End If
    End Function
End Module
End Namespace
