' Lays out a report section made of metafile images and builds the tab-stop rulers used on report
' lines. RenderSectionRuler sizes the section from the first image with ScaleImageToPage and
' writes the section header. It then passes each image path to ProcessImageFrame. The report
' number decides how many images are written between cursor advances ("cut lines"), and
' WriteReport is called when the next step would pass AppGlobals.ProcessData.PageLimit. Shared
' state is the TempPrint layout plus CursorPosition, Increment and PageLimit in
' AppGlobals.ProcessData. The SetRulerTabs family fills a RulerType's TB positions and Style
' codes, and RulerType values are what ApplyTabStops receives.
Imports VB = Microsoft.VisualBasic
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports System.Drawing.Printing
Imports System.Math
Imports System.Drawing.Imaging

Namespace Charting
Partial Module ReportWriter

    ''' <summary>
    ''' printlines is read from index 1 through vS1, and each entry is treated as an image file
    ''' path. printlines(1) also sets the section size, so every image is stepped by the first
    ''' image's scaled height. TempPrint is ByRef, so the Border, cutline, reportline and sizing
    ''' left by the last image stay visible to the caller.
    ''' </summary>
    Public Sub RenderSectionRuler(ByRef vS1 As Integer, ByRef PrntPageS As String, ByRef start_row As Integer, ByRef page_rows As Integer, ByRef pagejump As Integer, ByRef printlines() As String, ByRef page_num As Integer, ByRef groups() As String, ByRef txttoolbartext() As PassStructures.RulerType, ByRef SectionToolbar() As PassStructures.SectionListType, ByRef TempPrint As PassStructures.PlotLayout)

        Dim ii As Integer
        Dim iii As Integer
        ' A zero or negative count returns before anything is written, including the header and
        ' the trailing empty row.
        If vS1 <= 0 Then
            Exit Sub
        End If

        '---- setup for metafile print
        TempPrint.reportline = printlines(1)
        ' Sizing happens only when the first path names an existing file. Otherwise rptheight
        ' keeps whatever value TempPrint already held, and Increment is built from that value.
        If FileUtilities.FileExists(TempPrint.reportline) <> 0 Then
            ScaleImageToPage(TempPrint)
        End If
        ' Increment is fixed here once for the whole section. For example, rptheight 2.5 with
        ' UnitFactor 100 gives CInt(250 + 4) = 254. The extra 4 leaves a small gap after each
        ' step.
        AppGlobals.ProcessData.Increment = CInt(TempPrint.rptheight * AppGlobals.ProcessData.UnitFactor + 4)
        '------
        If TempPrint.Ruler.Style Is Nothing Then
            ApplyTabStops(txttoolbartext(1), TempPrint)
            TempPrint.Ruler = txttoolbartext(1)
        End If
        ' The header is written before the pagejump ruler is applied, so it uses the ruler chosen
        ' just above.
        Call WriteReport(TempPrint)
        ApplyTabStops(txttoolbartext(pagejump), TempPrint)
        ' The 1,1 scroll setting is in force only for the header text and AddSection. It is set
        ' back to 0,0 before any image is processed.
        SetScrollDirections(TempPrint, 1, 1)
        AppendTextAndReset(PrntPageS, PrntPageS, 0, TempPrint)
        AddSection(page_rows, start_row, page_num, SectionToolbar)
        SetScrollDirections(TempPrint, 0, 0)
        '-
        '- loop for report lines until we get to the report form bottom
        '-
        Select Case TempPrint.Rptnum
            ' Works in groups of three: Border 0,1,1 and a cut only on the third image. With vS1 =
            ' 7, cuts fall on images 3, 6 and 7, and the borders are 0,1,1,0,1,1,0.
            Case 3, 13
                ii = 0
                For iii = 1 To vS1
                    ii = ii + 1
                    Select Case ii
                        Case 1
                            TempPrint.Border = 0
                            TempPrint.cutline = 0
                        Case 2
                            TempPrint.Border = 1
                            TempPrint.cutline = 0
                        Case Else
                            TempPrint.Border = 1
                            TempPrint.cutline = 1
                            ii = 0
                    End Select
                    ' The last image always gets a cut so the cursor moves past it, whatever its
                    ' place in the group.
                    If iii = vS1 Then
                        TempPrint.cutline = 1
                    End If
                    TempPrint.reportline = printlines(iii)
                    Call ProcessImageFrame(TempPrint)
                    ApplyTabStops(txttoolbartext(pagejump), TempPrint)
                    ' The page check runs only after a cut and never after the last image. The
                    ' cursor it tests has already been advanced by ProcessImageFrame. With
                    ' CursorPosition 900, Increment 254 and PageLimit 1100, 1154 > 1100 triggers
                    ' WriteReport.
                    If TempPrint.cutline = 1 And iii < vS1 Then
                        If AppGlobals.ProcessData.CursorPosition + AppGlobals.ProcessData.Increment > AppGlobals.ProcessData.PageLimit Then
                            Call WriteReport(TempPrint)
                        End If
                    End If
                Next iii
            ' Works in groups of four: Border 0,1,1,1 and a cut on the fourth image. The values
            ' set on the next two lines are replaced on the first pass. With vS1 = 6, cuts fall on
            ' images 4 and 6.
            Case 4, 14
                TempPrint.Border = 0
                TempPrint.cutline = 1
                ii = 0
                For iii = 1 To vS1
                    ii = ii + 1
                    Select Case ii
                        Case 1
                            TempPrint.Border = 0
                            TempPrint.cutline = 0
                        Case 2, 3
                            TempPrint.Border = 1
                            TempPrint.cutline = 0
                        Case Else
                            TempPrint.Border = 1
                            TempPrint.cutline = 1
                            ii = 0
                    End Select
                    If iii = vS1 Then
                        TempPrint.cutline = 1
                    End If
                    TempPrint.reportline = printlines(iii)
                    Call ProcessImageFrame(TempPrint)
                    ApplyTabStops(txttoolbartext(pagejump), TempPrint)
                    If TempPrint.cutline = 1 And iii < vS1 Then
                        If AppGlobals.ProcessData.CursorPosition + AppGlobals.ProcessData.Increment > AppGlobals.ProcessData.PageLimit Then
                            Call WriteReport(TempPrint)
                        End If
                    End If
                Next iii
            ' These report numbers give every image its own cut with no border, so the cursor
            ' advances and the page is checked after each image.
            Case 1, 2, 5, 6, 8, 9, 11, 17, 18, 20, 21
                TempPrint.Border = 0
                TempPrint.cutline = 1
                For iii = 1 To vS1
                    TempPrint.reportline = printlines(iii)
                    Call ProcessImageFrame(TempPrint)
                    ApplyTabStops(txttoolbartext(pagejump), TempPrint)
                    If TempPrint.cutline = 1 And iii < vS1 Then
                        If AppGlobals.ProcessData.CursorPosition + AppGlobals.ProcessData.Increment > AppGlobals.ProcessData.PageLimit Then
                            Call WriteReport(TempPrint)
                        End If
                    End If
                Next iii
            ' Border and cutline both toggle before use, starting from 1. The first image
            ' therefore gets 0,0, and cuts fall on even images. With vS1 = 5, cuts fall on 2, 4
            ' and 5, and the borders are 0,1,0,1,0.
            Case Else
                TempPrint.Border = 1
                TempPrint.cutline = 1
                For iii = 1 To vS1
                    If TempPrint.Border = 0 Then
                        TempPrint.Border = 1
                    Else
                        TempPrint.Border = 0
                    End If
                    If TempPrint.cutline = 0 Then
                        TempPrint.cutline = 1
                    Else
                        TempPrint.cutline = 0
                    End If
                    If iii = vS1 Then
                        TempPrint.cutline = 1
                    End If
                    '--------
                    TempPrint.reportline = printlines(iii)
                    Call ProcessImageFrame(TempPrint)
                    ApplyTabStops(txttoolbartext(pagejump), TempPrint)
                    If TempPrint.cutline = 1 And iii < vS1 Then
                        If AppGlobals.ProcessData.CursorPosition + AppGlobals.ProcessData.Increment > AppGlobals.ProcessData.PageLimit Then
                            Call WriteReport(TempPrint)
                        End If
                    End If
                Next iii
        End Select
        ' The trailing empty row is written only when more than 2 units remain before the page
        ' limit.
        If AppGlobals.ProcessData.CursorPosition + 2 < AppGlobals.ProcessData.PageLimit Then
            Call WriteEmptyRow(TempPrint)
        End If
    End Sub

    ''' <summary>
    ''' Computes a shrink-only scale that fits the metafile into a 7.25 by 7.25 area. It stores the
    ''' rate and the scaled size in TempPrint, which the caller sees because the layout is passed
    ''' ByRef.
    ''' </summary>
    Public Sub ScaleImageToPage(ByRef TempPrint As PassStructures.PlotLayout)

        ' The metafile is opened only to read its size. It is disposed as soon as both dimensions
        ' are converted.
        Dim mymetf As New Metafile(TempPrint.reportline)
        Dim vheight As Double
        Dim hwidth As Double

        vheight = AppHelpers.FromPrimaryUnits(mymetf.Height)
        hwidth = AppHelpers.FromPrimaryUnits(mymetf.Width)
        mymetf.Dispose()
        Dim w1 As Double = (7.25)
        Dim w2 As Double = (7.25)
        ' A ratio below 1 means the image is larger than the area in that direction.
        Dim heightratio As Double = (w1 / vheight)
        Dim widthratio As Double = (w2 / hwidth)
        '- -   figure out if metfile is taller or wider than form area
        TempPrint.metrate = 1.0#
        ' The smaller ratio is the one that constrains the fit, and it is used only when below 1,
        ' so images are never enlarged. For example, height 10 and width 5 give ratios 0.725 and
        ' 1.45, so metrate is 0.725, rptheight 7.25 and rptwidth 3.625. Height 4 and width 6 give
        ' ratios above 1, so metrate stays 1.
        If heightratio < widthratio Then
            If heightratio < 1.0# Then
                TempPrint.metrate = heightratio
            End If
        Else
            If widthratio < 1.0# Then
                TempPrint.metrate = widthratio
            End If
        End If
        '- -  set rpt form size to met size times ratio
        TempPrint.rptheight = vheight * TempPrint.metrate
        TempPrint.rptwidth = hwidth * TempPrint.metrate

    End Sub

    ''' <summary>
    ''' A path that is not an existing file is skipped entirely. The cursor does not move even when
    ''' cutline is 1.
    ''' </summary>
    Public Sub ProcessImageFrame(TempPrint As PassStructures.PlotLayout)
        If FileUtilities.FileExists(TempPrint.reportline) <> 0 Then
            ' Each image is rescaled on its own, so its drawn size uses its own metrate while the
            ' cursor step still uses the section's Increment.
            ScaleImageToPage(TempPrint)
            WriteImage(TempPrint.reportline, -1, TempPrint.metrate)
            If TempPrint.cutline = 1 Then
                ' The cursor moves by the fixed Increment from RenderSectionRuler before the
                ' resource text is appended, so the text lands after the image.
                AppGlobals.ProcessData.CursorPosition = AppGlobals.ProcessData.CursorPosition + AppGlobals.ProcessData.Increment
                AppendText(StringTable5.GetResourceId(317405), 0, TempPrint)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Gives TB and Style 21 slots (indices 0 to 20). The SetRulerTabs routines reallocate both
    ''' arrays to indices 0 to 13, so this size does not carry over.
    ''' </summary>
    Public Sub AllocateRulerArrays(ByRef RulerString As PassStructures.RulerType)
        RulerString.TB = New Single(20) {}
        RulerString.Style = New Integer(20) {}
    End Sub

    ''' <summary>
    ''' Sets only the left column position and style. Every other stop is 0 with style 1.
    ''' </summary>
    Public Sub SetRulerTabs(ByRef RulerString As PassStructures.RulerType, numitems As Long, PosInch As Double, LeftInch As Double, PosStyleNum As Integer, SSSTyleNum As Integer)
        ' The count is forced to 13 whatever the caller passes, so TB and Style always hold 14
        ' entries, 0 through 13.
        numitems = 13
        If PosInch > 0.5 Then
            PosInch = PosInch - 0.5
        End If
        ' Values above half an inch lose 0.5, and values at or below 0.5 pass unchanged. So 1.25
        ' becomes 0.75, while 0.5 stays 0.5.
        If LeftInch > 0.5 Then
            LeftInch = LeftInch - 0.5
        End If
        RulerString.NumItems = numitems
        ReDim RulerString.TB(numitems)
        ' Inches are scaled by 1450 and rounded with CInt's banker's rounding. For example, 0.75
        ' gives 1087.5, which becomes 1088, and 0.5 gives 725.
        RulerString.TB(0) = CInt(LeftInch * 1450)                'left col
        RulerString.TB(1) = 0
        RulerString.TB(2) = 0
        RulerString.TB(3) = 0
        RulerString.TB(4) = 0
        RulerString.TB(5) = 0
        RulerString.TB(6) = 0
        RulerString.TB(7) = 0
        RulerString.TB(8) = 0
        RulerString.TB(9) = 0
        RulerString.TB(10) = 0
        RulerString.TB(11) = 0
        RulerString.TB(12) = 0
        RulerString.TB(13) = 0
        ' Style codes are stored one above the value passed, so a passed 0 becomes 1. The fill
        ' value 1 for unused stops therefore matches a passed 0.
        RulerString.Style = New Integer(numitems) {}
        RulerString.Style(0) = SSSTyleNum + 1
        RulerString.Style(1) = 1
        RulerString.Style(2) = 1
        RulerString.Style(3) = 1
        RulerString.Style(4) = 1
        RulerString.Style(5) = 1
        RulerString.Style(6) = 1
        RulerString.Style(7) = 1
        RulerString.Style(8) = 1
        RulerString.Style(9) = 1
        RulerString.Style(10) = 1
        RulerString.Style(11) = 1
        RulerString.Style(12) = 1
        RulerString.Style(13) = 1
    End Sub

    ''' <summary>
    ''' The six-position overload adjusts each of LeftInch and Tab1Inch to Tab5Inch with the same
    ''' half-inch rule. TB(0) to TB(5) and Style(0) to Style(5) come from the arguments, and stops 6
    ''' to 13 stay 0 with style 1.
    ''' </summary>
    Public Sub SetRulerTabs(ByRef RulerString As PassStructures.RulerType, numitems As Long, PosInch As Double, LeftInch As Double, Tab1Inch As Double, Tab2Inch As Double, Tab3Inch As Double, Tab4Inch As Double, Tab5Inch As Double, PosStyleNum As Integer, SSSTyleNum As Integer, SSSTyleNum1 As Integer, SSSTyleNum2 As Integer, SSSTyleNum3 As Integer, SSSTyleNum4 As Integer, SSSTyleNum5 As Integer)
        numitems = 13
        If PosInch > 0.5 Then
            PosInch = PosInch - 0.5
        End If
        If LeftInch > 0.5 Then
            LeftInch = LeftInch - 0.5
        End If
        If Tab1Inch > 0.5 Then
            Tab1Inch = Tab1Inch - 0.5
        End If
        If Tab2Inch > 0.5 Then
            Tab2Inch = Tab2Inch - 0.5
        End If
        If Tab3Inch > 0.5 Then
            Tab3Inch = Tab3Inch - 0.5
        End If
        If Tab4Inch > 0.5 Then
            Tab4Inch = Tab4Inch - 0.5
        End If
        If Tab5Inch > 0.5 Then
            Tab5Inch = Tab5Inch - 0.5
        End If
        RulerString.NumItems = numitems
        ReDim RulerString.TB(numitems)
        RulerString.TB(0) = CInt(LeftInch * 1450)                'left col
        ' Each tab uses the same 1450-per-inch conversion as the left column. A tab of 2.0 becomes
        ' 1.5, which gives 2175.
        RulerString.TB(1) = CInt(Tab1Inch * 1450)
        RulerString.TB(2) = CInt(Tab2Inch * 1450)
        RulerString.TB(3) = CInt(Tab3Inch * 1450)
        RulerString.TB(4) = CInt(Tab4Inch * 1450)
        RulerString.TB(5) = CInt(Tab5Inch * 1450)
        RulerString.TB(6) = 0
        RulerString.TB(7) = 0
        RulerString.TB(8) = 0
        RulerString.TB(9) = 0
        RulerString.TB(10) = 0
        RulerString.TB(11) = 0
        RulerString.TB(12) = 0
        RulerString.TB(13) = 0
        RulerString.Style = New Integer(numitems) {}
        RulerString.Style(0) = SSSTyleNum + 1
        RulerString.Style(1) = SSSTyleNum1 + 1
        RulerString.Style(2) = SSSTyleNum2 + 1
        RulerString.Style(3) = SSSTyleNum3 + 1
        RulerString.Style(4) = SSSTyleNum4 + 1
        RulerString.Style(5) = SSSTyleNum5 + 1
        RulerString.Style(6) = 1
        RulerString.Style(7) = 1
        RulerString.Style(8) = 1
        RulerString.Style(9) = 1
        RulerString.Style(10) = 1
        RulerString.Style(11) = 1
        RulerString.Style(12) = 1
        RulerString.Style(13) = 1

    End Sub

    ''' <summary>
    ''' The seven-position form extends the same pattern through Tab6Inch, filling TB(0) to TB(6)
    ''' and Style(0) to Style(6).
    ''' </summary>
    Public Sub SetRulerTabsSeven(ByRef RulerString As PassStructures.RulerType, numitems As Long, PosInch As Double, LeftInch As Double, Tab1Inch As Double, Tab2Inch As Double, Tab3Inch As Double, Tab4Inch As Double, Tab5Inch As Double, Tab6Inch As Double, PosStyleNum As Integer, SSSTyleNum As Integer, SSSTyleNum1 As Integer, SSSTyleNum2 As Integer, SSSTyleNum3 As Integer, SSSTyleNum4 As Integer, SSSTyleNum5 As Integer, SSSTyleNum6 As Integer)
        numitems = 13
        If PosInch > 0.5 Then
            PosInch = PosInch - 0.5
        End If
        If LeftInch > 0.5 Then
            LeftInch = LeftInch - 0.5
        End If
        If Tab1Inch > 0.5 Then
            Tab1Inch = Tab1Inch - 0.5
        End If
        If Tab2Inch > 0.5 Then
            Tab2Inch = Tab2Inch - 0.5
        End If
        If Tab3Inch > 0.5 Then
            Tab3Inch = Tab3Inch - 0.5
        End If
        If Tab4Inch > 0.5 Then
            Tab4Inch = Tab4Inch - 0.5
        End If
        If Tab5Inch > 0.5 Then
            Tab5Inch = Tab5Inch - 0.5
        End If
        If Tab6Inch > 0.5 Then
            Tab6Inch = Tab6Inch - 0.5
        End If
        RulerString.NumItems = numitems
        ReDim RulerString.TB(numitems)
        RulerString.TB(0) = CInt(LeftInch * 1450)                'left col
        RulerString.TB(1) = CInt(Tab1Inch * 1450)
        RulerString.TB(2) = CInt(Tab2Inch * 1450)
        RulerString.TB(3) = CInt(Tab3Inch * 1450)
        RulerString.TB(4) = CInt(Tab4Inch * 1450)
        RulerString.TB(5) = CInt(Tab5Inch * 1450)
        RulerString.TB(6) = CInt(Tab6Inch * 1450)
        RulerString.TB(7) = 0
        RulerString.TB(8) = 0
        RulerString.TB(9) = 0
        RulerString.TB(10) = 0
        RulerString.TB(11) = 0
        RulerString.TB(12) = 0
        RulerString.TB(13) = 0
        RulerString.Style = New Integer(numitems) {}
        RulerString.Style(0) = SSSTyleNum + 1
        RulerString.Style(1) = SSSTyleNum1 + 1
        RulerString.Style(2) = SSSTyleNum2 + 1
        RulerString.Style(3) = SSSTyleNum3 + 1
        RulerString.Style(4) = SSSTyleNum4 + 1
        RulerString.Style(5) = SSSTyleNum5 + 1
        RulerString.Style(6) = SSSTyleNum6 + 1
        RulerString.Style(7) = 1
        RulerString.Style(8) = 1
        RulerString.Style(9) = 1
        RulerString.Style(10) = 1
        RulerString.Style(11) = 1
        RulerString.Style(12) = 1
        RulerString.Style(13) = 1

    End Sub

    ''' <summary>
    ''' The eight-position form fills TB(0) to TB(7) and Style(0) to Style(7) from LeftInch,
    ''' Tab1Inch to Tab7Inch and the matching style arguments.
    ''' </summary>
    Public Sub SetRulerTabsEight(ByRef RulerString As PassStructures.RulerType, numitems As Long, PosInch As Double, LeftInch As Double, Tab1Inch As Double, Tab2Inch As Double, Tab3Inch As Double, Tab4Inch As Double, Tab5Inch As Double, Tab6Inch As Double, Tab7Inch As Double, PosStyleNum As Integer, SSSTyleNum As Integer, SSSTyleNum1 As Integer, SSSTyleNum2 As Integer, SSSTyleNum3 As Integer, SSSTyleNum4 As Integer, SSSTyleNum5 As Integer, SSSTyleNum6 As Integer, SSSTyleNum7 As Integer)
        numitems = 13
        If PosInch > 0.5 Then
            PosInch = PosInch - 0.5
        End If
        If LeftInch > 0.5 Then
            LeftInch = LeftInch - 0.5
        End If
        If Tab1Inch > 0.5 Then
            Tab1Inch = Tab1Inch - 0.5
        End If
        If Tab2Inch > 0.5 Then
            Tab2Inch = Tab2Inch - 0.5
        End If
        If Tab3Inch > 0.5 Then
            Tab3Inch = Tab3Inch - 0.5
        End If
        If Tab4Inch > 0.5 Then
            Tab4Inch = Tab4Inch - 0.5
        End If
        If Tab5Inch > 0.5 Then
            Tab5Inch = Tab5Inch - 0.5
        End If
        If Tab6Inch > 0.5 Then
            Tab6Inch = Tab6Inch - 0.5
        End If
        If Tab7Inch > 0.5 Then
            Tab7Inch = Tab7Inch - 0.5
        End If
        RulerString.NumItems = numitems
        ReDim RulerString.TB(numitems)
        RulerString.TB(0) = CInt(LeftInch * 1450)                'left col
        RulerString.TB(1) = CInt(Tab1Inch * 1450)
        RulerString.TB(2) = CInt(Tab2Inch * 1450)
        RulerString.TB(3) = CInt(Tab3Inch * 1450)
        RulerString.TB(4) = CInt(Tab4Inch * 1450)
        RulerString.TB(5) = CInt(Tab5Inch * 1450)
        RulerString.TB(6) = CInt(Tab6Inch * 1450)
        RulerString.TB(7) = CInt(Tab7Inch * 1450)
        RulerString.TB(8) = 0
        RulerString.TB(9) = 0
        RulerString.TB(10) = 0
        RulerString.TB(11) = 0
        RulerString.TB(12) = 0
        RulerString.TB(13) = 0
        RulerString.Style = New Integer(numitems) {}
        RulerString.Style(0) = SSSTyleNum + 1
        RulerString.Style(1) = SSSTyleNum1 + 1
        RulerString.Style(2) = SSSTyleNum2 + 1
        RulerString.Style(3) = SSSTyleNum3 + 1
        RulerString.Style(4) = SSSTyleNum4 + 1
        RulerString.Style(5) = SSSTyleNum5 + 1
        RulerString.Style(6) = SSSTyleNum6 + 1
        RulerString.Style(7) = SSSTyleNum7 + 1
        RulerString.Style(8) = 1
        RulerString.Style(9) = 1
        RulerString.Style(10) = 1
        RulerString.Style(11) = 1
        RulerString.Style(12) = 1
        RulerString.Style(13) = 1

    End Sub

    ''' <summary>
    ''' The ten-position form fills TB(0) to TB(9) and Style(0) to Style(9). Entries 10 to 13 stay 0
    ''' with style 1.
    ''' </summary>
    Public Sub SetRulerTabsTen(ByRef RulerString As PassStructures.RulerType, numitems As Long, PosInch As Double, LeftInch As Double, Tab1Inch As Double, Tab2Inch As Double, Tab3Inch As Double, Tab4Inch As Double, Tab5Inch As Double, Tab6Inch As Double, Tab7Inch As Double, Tab8Inch As Double, Tab9Inch As Double, PosStyleNum As Integer, SSSTyleNum As Integer, SSSTyleNum1 As Integer, SSSTyleNum2 As Integer, SSSTyleNum3 As Integer, SSSTyleNum4 As Integer, SSSTyleNum5 As Integer, SSSTyleNum6 As Integer, SSSTyleNum7 As Integer, SSSTyleNum8 As Integer, SSSTyleNum9 As Integer)
        numitems = 13
        If PosInch > 0.5 Then
            PosInch = PosInch - 0.5
        End If
        If LeftInch > 0.5 Then
            LeftInch = LeftInch - 0.5
        End If
        If Tab1Inch > 0.5 Then
            Tab1Inch = Tab1Inch - 0.5
        End If
        If Tab2Inch > 0.5 Then
            Tab2Inch = Tab2Inch - 0.5
        End If
        If Tab3Inch > 0.5 Then
            Tab3Inch = Tab3Inch - 0.5
        End If
        If Tab4Inch > 0.5 Then
            Tab4Inch = Tab4Inch - 0.5
        End If
        If Tab5Inch > 0.5 Then
            Tab5Inch = Tab5Inch - 0.5
        End If
        If Tab6Inch > 0.5 Then
            Tab6Inch = Tab6Inch - 0.5
        End If
        If Tab7Inch > 0.5 Then
            Tab7Inch = Tab7Inch - 0.5
        End If
        If Tab8Inch > 0.5 Then
            Tab8Inch = Tab8Inch - 0.5
        End If
        If Tab9Inch > 0.5 Then
            Tab9Inch = Tab9Inch - 0.5
        End If
        RulerString.NumItems = numitems
        ReDim RulerString.TB(numitems)
        RulerString.TB(0) = CInt(LeftInch * 1450)                'left col
        RulerString.TB(1) = CInt(Tab1Inch * 1450)
        RulerString.TB(2) = CInt(Tab2Inch * 1450)
        RulerString.TB(3) = CInt(Tab3Inch * 1450)
        RulerString.TB(4) = CInt(Tab4Inch * 1450)
        RulerString.TB(5) = CInt(Tab5Inch * 1450)
        RulerString.TB(6) = CInt(Tab6Inch * 1450)
        RulerString.TB(7) = CInt(Tab7Inch * 1450)
        RulerString.TB(8) = CInt(Tab8Inch * 1450)
        RulerString.TB(9) = CInt(Tab9Inch * 1450)
        RulerString.TB(10) = 0
        RulerString.TB(11) = 0
        RulerString.TB(12) = 0
        RulerString.TB(13) = 0
        RulerString.Style = New Integer(numitems) {}
        RulerString.Style(0) = SSSTyleNum + 1
        RulerString.Style(1) = SSSTyleNum1 + 1
        RulerString.Style(2) = SSSTyleNum2 + 1
        RulerString.Style(3) = SSSTyleNum3 + 1
        RulerString.Style(4) = SSSTyleNum4 + 1
        RulerString.Style(5) = SSSTyleNum5 + 1
        RulerString.Style(6) = SSSTyleNum6 + 1
        RulerString.Style(7) = SSSTyleNum7 + 1
        RulerString.Style(8) = SSSTyleNum8 + 1
        RulerString.Style(9) = SSSTyleNum9 + 1
        RulerString.Style(10) = 1
        RulerString.Style(11) = 1
        RulerString.Style(12) = 1
        RulerString.Style(13) = 1

    End Sub

    ''' <summary>
    ''' The thirteen-column form of SetRulerTabsTen: LeftInch and Tab1Inch…Tab11Inch fill TB(0…11)
    ''' and SSSTyleNum…SSSTyleNum11 fill Style(0…11); entries 12 and 13 stay 0 and style 1.
    ''' </summary>
    Public Sub SetRulerTabs(ByRef RulerString As PassStructures.RulerType, numitems As Long, PosInch As Double, LeftInch As Double, Tab1Inch As Double, Tab2Inch As Double, Tab3Inch As Double, Tab4Inch As Double, Tab5Inch As Double, Tab6Inch As Double, Tab7Inch As Double, Tab8Inch As Double, Tab9Inch As Double, Tab10Inch As Double, Tab11Inch As Double, PosStyleNum As Integer, SSSTyleNum As Integer, SSSTyleNum1 As Integer, SSSTyleNum2 As Integer, SSSTyleNum3 As Integer, SSSTyleNum4 As Integer, SSSTyleNum5 As Integer, SSSTyleNum6 As Integer, SSSTyleNum7 As Integer, SSSTyleNum8 As Integer, SSSTyleNum9 As Integer, SSSTyleNum10 As Integer, SSSTyleNum11 As Integer)
        ' Gathering the positions and styles into parallel arrays lets one loop apply the
        ' half-inch rule and the scaling. Index i in inches pairs with index i in styles.
        Dim inches() As Double = {LeftInch, Tab1Inch, Tab2Inch, Tab3Inch, Tab4Inch, Tab5Inch, Tab6Inch, Tab7Inch, Tab8Inch, Tab9Inch, Tab10Inch, Tab11Inch}
        Dim styles() As Integer = {SSSTyleNum, SSSTyleNum1, SSSTyleNum2, SSSTyleNum3, SSSTyleNum4, SSSTyleNum5, SSSTyleNum6, SSSTyleNum7, SSSTyleNum8, SSSTyleNum9, SSSTyleNum10, SSSTyleNum11}
        Dim i As Integer
        numitems = 13
        RulerString.NumItems = numitems
        ' ReDim without Preserve clears TB, so entries 12 and 13 are 0 without an explicit
        ' assignment.
        ReDim RulerString.TB(numitems)
        RulerString.Style = New Integer(numitems) {}
        ' Every style first gets the default 1. The next loop then overwrites indices 0 to 11,
        ' leaving 12 and 13 at 1.
        For i = 0 To 13
            RulerString.Style(i) = 1
        Next
        For i = 0 To 11
            ' The adjustment changes only the local array. For example, Tab3Inch 3.1 becomes 2.6,
            ' and 2.6 × 1450 = 3770. Tab3Inch 0.3 stays 0.3, which gives 435.
            If inches(i) > 0.5 Then inches(i) = inches(i) - 0.5
            RulerString.TB(i) = CInt(inches(i) * 1450)
            RulerString.Style(i) = styles(i) + 1
        Next
    End Sub

End Module
End Namespace
