' Sizes the three fill arrays in AppGlobals.ChartSettings and fills the main Fills table with
' sixty gradient definitions through PlotHelpers, then calls RenderHelpers.FillLabelTable. All
' state is shared through ChartSettings. The counts have to be set before the arrays are
' dimensioned, and the label table is built only after Fills is populated.
Namespace Charting
    Partial Module PlotParameterReader

        ''' <summary>
        ''' Calling this again rebuilds everything from scratch, because ReDim without Preserve
        ''' creates fresh arrays and drops any earlier entries.
        ''' </summary>
        Public Sub InitializeFills()
            With AppGlobals.ChartSettings
                .FillCount = 60
                .AltFillCount = 20
                .ExtraFillCount = 20

                ' VB bounds are upper indices, so Fills gets 61 slots (0 to 60). Entries are
                ' written from 1 to FillCount, and slot 0 is never assigned here.
                ReDim .Fills(.FillCount)
                ' AltFills and ExtraFills each get 21 slots but receive no gradients in this
                ' method, so their elements keep their default values here.
                ReDim .AltFills(.AltFillCount)
                ReDim .ExtraFills(.ExtraFillCount)

                ' Entry 1 is the only one set through the single-argument helper. Entries 2 to 30
                ' each pass one ARGB integer. WhiteSmoke and DimGray go through ToArgb so they
                ' have the same Integer form as the literals.
                PlotHelpers.SetBlackToWhiteGradient(.Fills(1))
                PlotHelpers.SetArgbToWhiteGradient(.Fills(2), Color.WhiteSmoke.ToArgb)
                PlotHelpers.SetArgbToWhiteGradient(.Fills(3), -20047)
                PlotHelpers.SetArgbToWhiteGradient(.Fills(4), -9807)
                PlotHelpers.SetArgbToWhiteGradient(.Fills(5), -335)
                PlotHelpers.SetArgbToWhiteGradient(.Fills(6), -4522063)
                PlotHelpers.SetArgbToWhiteGradient(.Fills(7), -5113089)
                PlotHelpers.SetArgbToWhiteGradient(.Fills(8), -4673025)
                PlotHelpers.SetArgbToWhiteGradient(.Fills(9), -1986049)
                PlotHelpers.SetArgbToWhiteGradient(.Fills(10), -19981)
                PlotHelpers.SetArgbToWhiteGradient(.Fills(11), -1)
                PlotHelpers.SetArgbToWhiteGradient(.Fills(12), -4934476)
                PlotHelpers.SetArgbToWhiteGradient(.Fills(13), -131072)
                PlotHelpers.SetArgbToWhiteGradient(.Fills(14), -97536)
                PlotHelpers.SetArgbToWhiteGradient(.Fills(15), -66816)
                PlotHelpers.SetArgbToWhiteGradient(.Fills(16), -14746112)
                PlotHelpers.SetArgbToWhiteGradient(.Fills(17), -16715778)
                PlotHelpers.SetArgbToWhiteGradient(.Fills(18), -15204098)
                PlotHelpers.SetArgbToWhiteGradient(.Fills(19), -6618882)
                PlotHelpers.SetArgbToWhiteGradient(.Fills(20), -130857)
                PlotHelpers.SetArgbToWhiteGradient(.Fills(21), -16777216)

                PlotHelpers.SetArgbToWhiteGradient(.Fills(22), Color.DimGray.ToArgb)
                PlotHelpers.SetArgbToWhiteGradient(.Fills(23), -7602176)
                PlotHelpers.SetArgbToWhiteGradient(.Fills(24), -7583744)
                PlotHelpers.SetArgbToWhiteGradient(.Fills(25), -4935168)
                PlotHelpers.SetArgbToWhiteGradient(.Fills(26), -15692800)
                PlotHelpers.SetArgbToWhiteGradient(.Fills(27), -16743284)
                PlotHelpers.SetArgbToWhiteGradient(.Fills(28), -15925108)
                PlotHelpers.SetArgbToWhiteGradient(.Fills(29), -11140980)
                PlotHelpers.SetArgbToWhiteGradient(.Fills(30), -7602057)
                ' Entries 31 to 40 pass the two-stop helper a color plus -1 as the second value.
                ' Colors repeat across groups: -131072, for example, appears at 13, 31, 41 and 53,
                ' so changing a shade means editing every group that uses it.
                PlotHelpers.SetZeroAngleTwoStopGradientFromArgb(.Fills(31), -131072, -1)
                PlotHelpers.SetZeroAngleTwoStopGradientFromArgb(.Fills(32), -97536, -1)
                PlotHelpers.SetZeroAngleTwoStopGradientFromArgb(.Fills(33), -66816, -1)
                PlotHelpers.SetZeroAngleTwoStopGradientFromArgb(.Fills(34), -15692800, -1)
                PlotHelpers.SetZeroAngleTwoStopGradientFromArgb(.Fills(35), -16743284, -1)
                PlotHelpers.SetZeroAngleTwoStopGradientFromArgb(.Fills(36), -15204098, -1)
                PlotHelpers.SetZeroAngleTwoStopGradientFromArgb(.Fills(37), -11140980, -1)
                PlotHelpers.SetZeroAngleTwoStopGradientFromArgb(.Fills(38), -130857, -1)
                PlotHelpers.SetZeroAngleTwoStopGradientFromArgb(.Fills(39), -7602176, -1)
                PlotHelpers.SetZeroAngleTwoStopGradientFromArgb(.Fills(40), -16777216, -1)

                ' Entries 41 to 50 use the same ten colors in the same order as 31 to 40. Each
                ' color is passed as both the first and the third stop, with -1 between them and
                ' 0.0F as the leading float argument.
                PlotHelpers.SetThreeStopGradientFromArgb(.Fills(41), 0.0F, -131072, -1, -131072)
                PlotHelpers.SetThreeStopGradientFromArgb(.Fills(42), 0.0F, -97536, -1, -97536)
                PlotHelpers.SetThreeStopGradientFromArgb(.Fills(43), 0.0F, -66816, -1, -66816)
                PlotHelpers.SetThreeStopGradientFromArgb(.Fills(44), 0.0F, -15692800, -1, -15692800)
                PlotHelpers.SetThreeStopGradientFromArgb(.Fills(45), 0.0F, -16743284, -1, -16743284)
                PlotHelpers.SetThreeStopGradientFromArgb(.Fills(46), 0.0F, -15204098, -1, -15204098)
                PlotHelpers.SetThreeStopGradientFromArgb(.Fills(47), 0.0F, -11140980, -1, -11140980)
                PlotHelpers.SetThreeStopGradientFromArgb(.Fills(48), 0.0F, -130857, -1, -130857)
                PlotHelpers.SetThreeStopGradientFromArgb(.Fills(49), 0.0F, -7602176, -1, -7602176)
                PlotHelpers.SetThreeStopGradientFromArgb(.Fills(50), 0.0F, -16777216, -1, -16777216)
                ' Entry 51 starts and ends on the same value, -6222337, while entry 52 uses six
                ' distinct values. Both pass 0.0F first, like the three-stop calls.
                PlotHelpers.SetSixStopGradientFromArgb(.Fills(51), 0.0F, -6222337, -131072, -66816, -15084544, -15204098, -6222337)

                PlotHelpers.SetSixStopGradientFromArgb(.Fills(52), 0.0F, -16537089, -14746112, -66816, -68608, -97536, -130857)
                ' Entries 53 to 60 share the arguments 7, 0.0F, 40.0F, 40.0F and use -1 as the
                ' second color. Their first colors are the 31 to 40 list without -66816 and
                ' -16743284, which leaves eight colors and ends the table exactly at FillCount 60.
                PlotHelpers.SetTypedTwoStopGradientFromArgb(.Fills(53), 7, 0.0F, 40.0F, 40.0F, -131072, -1)
                PlotHelpers.SetTypedTwoStopGradientFromArgb(.Fills(54), 7, 0.0F, 40.0F, 40.0F, -97536, -1)
                PlotHelpers.SetTypedTwoStopGradientFromArgb(.Fills(55), 7, 0.0F, 40.0F, 40.0F, -15692800, -1)
                PlotHelpers.SetTypedTwoStopGradientFromArgb(.Fills(56), 7, 0.0F, 40.0F, 40.0F, -15204098, -1)
                PlotHelpers.SetTypedTwoStopGradientFromArgb(.Fills(57), 7, 0.0F, 40.0F, 40.0F, -11140980, -1)
                PlotHelpers.SetTypedTwoStopGradientFromArgb(.Fills(58), 7, 0.0F, 40.0F, 40.0F, -130857, -1)
                PlotHelpers.SetTypedTwoStopGradientFromArgb(.Fills(59), 7, 0.0F, 40.0F, 40.0F, -7602176, -1)
                PlotHelpers.SetTypedTwoStopGradientFromArgb(.Fills(60), 7, 0.0F, 40.0F, 40.0F, -16777216, -1)
            End With

            ' This call comes after the With block, so all sixty Fills entries are in place before
            ' it runs. It takes no arguments, so any input it needs from this setup reaches it
            ' through shared state.
            RenderHelpers.FillLabelTable()
        End Sub

    End Module
End Namespace
