' Builds the colour gradient tables that the plots use and keeps them in the shared print settings
' under AppGlobals. InitializeGradients first fixes the three table sizes and reallocates the
' arrays. It then fills every primary slot from 1 to 30 through PlotHelpers calls with two, three,
' five or six colour stops, and ends with RenderHelpers.FillSymbolTable. The arrays are
' reallocated on every call, so any formats set before the call are discarded.
Namespace Charting
Partial Module PlotParameterReader
    ''' <summary>
    ''' Rebuilds all primary gradient slots from fixed colours, so calling it again always gives the
    ''' same tables.
    ''' </summary>
    Public Sub InitializeGradients()
        ' Each count also serves as the upper bound passed to ReDim below, so it must be at least
        ' the highest slot index filled here, which is 30 for the primary table.
        AppGlobals.PrintSettings.PrimaryCount = 30
        AppGlobals.PrintSettings.SecondaryCount = 20
        AppGlobals.PrintSettings.TertiaryCount = 20

        ' ReDim takes an upper bound, not a length, so a count of 30 gives slots 0 to 30, which is
        ' 31 elements. Slot 0 is never filled here. Without Preserve, any formats set earlier are
        ' lost.
        ReDim AppGlobals.PrintSettings.PrimaryFormats(AppGlobals.PrintSettings.PrimaryCount)
        ' The secondary and tertiary tables are resized to slots 0 to 20 but receive no gradients
        ' in this method.
        ReDim AppGlobals.PrintSettings.SecondaryFormats(AppGlobals.PrintSettings.SecondaryCount)
        ReDim AppGlobals.PrintSettings.TertiaryFormats(AppGlobals.PrintSettings.TertiaryCount)
        'Defining color Gradient for Diameter from THREAD DB
        PlotHelpers.SetThreeColorStops(AppGlobals.PrintSettings.PrimaryFormats(1), Color.Brown, Color.LightYellow, Color.Green)

        'Defining color Gradient for Rounding Ratio
        PlotHelpers.SetSixColorStops(AppGlobals.PrintSettings.PrimaryFormats(2), Color.Red, Color.Yellow, Color.Green, Color.Blue, Color.White, Color.Cyan)

        'Defining color Gradient for Center of gravity
        PlotHelpers.SetThreeColorStops(AppGlobals.PrintSettings.PrimaryFormats(3), Color.Red, Color.White, Color.Blue)

        'Defining color Gradient for Offset RefPt
        PlotHelpers.SetThreeColorStops(AppGlobals.PrintSettings.PrimaryFormats(4), Color.Red, Color.Yellow, Color.Blue)

        'Defining color Gradient for Cast Angle
        PlotHelpers.SetSixColorStops(AppGlobals.PrintSettings.PrimaryFormats(5), Color.Red, Color.Yellow, Color.Red, Color.Yellow, Color.Red, Color.Yellow)

        'Defining color Gradient for Tilting Correct
        PlotHelpers.SetSixColorStops(AppGlobals.PrintSettings.PrimaryFormats(6), Color.Blue, Color.Yellow, Color.Blue, Color.Yellow, Color.Blue, Color.Yellow)

        'Defining color Gradient for Prop. Cr.D.
        PlotHelpers.SetFiveColorStops(AppGlobals.PrintSettings.PrimaryFormats(7), Color.Red, Color.Yellow, Color.Green, Color.Blue, Color.Violet)

        'Defining color Gradient for Tilting freq.
        PlotHelpers.SetThreeColorStops(AppGlobals.PrintSettings.PrimaryFormats(8), Color.Red, Color.Blue, Color.Green)

        'Defining color Gradient for Tilting reg. period
        PlotHelpers.SetFiveColorStops(AppGlobals.PrintSettings.PrimaryFormats(9), Color.Red, Color.White, Color.Yellow, Color.White, Color.Green)

        'Defining color Gradient for Elastic Memory
        PlotHelpers.SetThreeColorStops(AppGlobals.PrintSettings.PrimaryFormats(10), Color.Black, Color.White, Color.Black)
        ' Defining color Gradient for Profile Changes
        PlotHelpers.SetTwoColorStops(AppGlobals.PrintSettings.PrimaryFormats(11), ColorConversion.HslToColor(0, 255, 127), Color.White)
        ' Slots 11 to 19 each pair with the slot ten higher. The pair shares the same first two
        ' HslToColor arguments, and the third argument is 127 for the lower slot and 70 for the
        ' higher one. For example, slot 12 uses (22, 255, 127) and slot 22 uses (22, 255, 70).
        PlotHelpers.SetTwoColorStops(AppGlobals.PrintSettings.PrimaryFormats(21), ColorConversion.HslToColor(0, 255, 70), Color.White)
        PlotHelpers.SetTwoColorStops(AppGlobals.PrintSettings.PrimaryFormats(12), ColorConversion.HslToColor(22, 255, 127), Color.White)
        PlotHelpers.SetTwoColorStops(AppGlobals.PrintSettings.PrimaryFormats(22), ColorConversion.HslToColor(22, 255, 70), Color.White)
        PlotHelpers.SetTwoColorStops(AppGlobals.PrintSettings.PrimaryFormats(13), ColorConversion.HslToColor(42, 255, 127), Color.White)
        PlotHelpers.SetTwoColorStops(AppGlobals.PrintSettings.PrimaryFormats(23), ColorConversion.HslToColor(42, 255, 70), Color.White)
        PlotHelpers.SetTwoColorStops(AppGlobals.PrintSettings.PrimaryFormats(14), ColorConversion.HslToColor(80, 255, 127), Color.White)
        ' The first argument rises across the pairs as 0, 22, 42, 80, 130, 174, 196, 219 and 235,
        ' so each pair has a value different from every other pair.
        PlotHelpers.SetTwoColorStops(AppGlobals.PrintSettings.PrimaryFormats(24), ColorConversion.HslToColor(80, 255, 70), Color.White)
        PlotHelpers.SetTwoColorStops(AppGlobals.PrintSettings.PrimaryFormats(15), ColorConversion.HslToColor(130, 255, 127), Color.White)
        PlotHelpers.SetTwoColorStops(AppGlobals.PrintSettings.PrimaryFormats(25), ColorConversion.HslToColor(130, 255, 70), Color.White)
        PlotHelpers.SetTwoColorStops(AppGlobals.PrintSettings.PrimaryFormats(16), ColorConversion.HslToColor(174, 255, 127), Color.White)
        PlotHelpers.SetTwoColorStops(AppGlobals.PrintSettings.PrimaryFormats(26), ColorConversion.HslToColor(174, 255, 70), Color.White)
        PlotHelpers.SetTwoColorStops(AppGlobals.PrintSettings.PrimaryFormats(17), ColorConversion.HslToColor(196, 255, 127), Color.White)
        PlotHelpers.SetTwoColorStops(AppGlobals.PrintSettings.PrimaryFormats(27), ColorConversion.HslToColor(196, 255, 70), Color.White)
        PlotHelpers.SetTwoColorStops(AppGlobals.PrintSettings.PrimaryFormats(18), ColorConversion.HslToColor(219, 255, 127), Color.White)
        PlotHelpers.SetTwoColorStops(AppGlobals.PrintSettings.PrimaryFormats(28), ColorConversion.HslToColor(219, 255, 70), Color.White)
        PlotHelpers.SetTwoColorStops(AppGlobals.PrintSettings.PrimaryFormats(19), ColorConversion.HslToColor(235, 255, 127), Color.White)
        PlotHelpers.SetTwoColorStops(AppGlobals.PrintSettings.PrimaryFormats(29), ColorConversion.HslToColor(235, 255, 70), Color.White)

        'Defining color Gradient for Harmonics
        PlotHelpers.SetTwoColorStops(AppGlobals.PrintSettings.PrimaryFormats(20), ColorConversion.HslToColor(0, 0, 0), Color.White)
        ' Slot 30 is the last index allowed by PrimaryCount = 30, so adding another slot means
        ' raising that count first.
        PlotHelpers.SetTwoColorStops(AppGlobals.PrintSettings.PrimaryFormats(30), ColorConversion.HslToColor(0, 0, 127), Color.White)
        ' This call comes after all thirty primary slots have been assigned.
        RenderHelpers.FillSymbolTable()
    End Sub
End Module
End Namespace
