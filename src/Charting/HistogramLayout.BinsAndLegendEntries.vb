Namespace Charting
Partial Module HistogramLayout

    Sub ComputeBins(ByRef P As HistoParmsType)
        '   =============================================================================
        '    This subroutine scales an axis from XMin to XMax.
        '    XMax can be modified using the BinUnit (or BinWidth) so that
        '    the axis holds a whole number of bins.
        ' *   ARGS:
        ' *       P            (in-out) HistoParmsType containing the histogram
        ' *                             information.
        '   =============================================================================

        Dim PathLength As Double
        Dim BinUnitOld As Double
        Dim MaxWholeBins As Double
        Dim MinWholeBins As Double
        Dim TestLength As Double
        Dim Found As Boolean
        Dim NumDecimal As Integer
        Dim Ep As Double

        PathLength = P.XMax - P.XMin
        BinUnitOld = P.BinUnitIn

        If BinUnitOld < 0.0# Then
            BinUnitOld = -BinUnitOld
        End If

        If BinUnitOld = 0.0# Then
            BinUnitOld = 1.0#
        End If

        'Ajust the Bin Width
        ' The bin counts are rounded, so that 0.1 to 0.3 in bins of 0.1 (1.9999999999999998) counts
        ' 2 bins, as 1 to 3 in bins of 1 does.
        MaxWholeBins = Math.Round(PathLength / BinUnitOld, 9)

        Select Case P.BinUnitType
            Case 0

                'BinUnit <= 500 bins
                If MaxWholeBins > 500.0# Then
                    ' Caps the count at 500 bins. For example, a path of 1000 with unit 1 becomes
                    ' unit 2.
                    MaxWholeBins = 500.0#
                    BinUnitOld = PathLength / MaxWholeBins
                End If

            Case 1

                TestLength = 20.0#
                MinWholeBins = 2.0#
                If MaxWholeBins < MinWholeBins Then

                    'Reduce the BinUnit if possible
                    Found = False
                    ' Each pass shrinks the unit tenfold, for at most 99 passes, until the path
                    ' holds at least two bins (the 2 to 20 bins a typed unit is kept for).
                    For NumDecimal = 2 To 100
                        BinUnitOld /= 10.0#
                        MaxWholeBins = Math.Round(PathLength / BinUnitOld, 9)

                        If MaxWholeBins >= MinWholeBins Then
                            Found = True
                            Exit For
                        End If
                    Next NumDecimal

                    ' If no power of ten fits, the path is split into three bins.
                    If Not Found Then BinUnitOld = PathLength / 3.0#

                ElseIf MaxWholeBins > TestLength Then

                    'Increase the BinUnit if possible
                    Found = False
                    For NumDecimal = 2 To 100

                        BinUnitOld *= 10.0#
                        MaxWholeBins = Math.Round(PathLength / BinUnitOld, 9)
                        If MaxWholeBins <= TestLength Then
                            Found = True
                            Exit For
                        End If
                    Next

                    If Not Found Then BinUnitOld = PathLength / 3.0#

                End If

        End Select

        ' A zero or negative path length can reach here through the fallbacks above.
        If BinUnitOld <= 0.0# Then
            BinUnitOld = 1.0#
            P.NumBins = 1
        Else
            Ep = AppGlobals.Epsilon10
            ' CInt rounds to nearest, so adding one less Ep rounds any fractional bin up. For
            ' example, a path of 10 with unit 2 gives 5.9999999999, so 6 bins, which the checks
            ' below trim to 5.
            P.NumBins = CInt(PathLength / BinUnitOld + 1.0# - Ep)

            Select Case P.NumBins
                Case 0
                    BinUnitOld = 1.0#
                    P.NumBins = 1
                Case 1
                    P.NumBins = 1
                Case Else
                    TestLength = CDbl(P.NumBins) * BinUnitOld
                    ' Drop the last bin if the axis already ends within it. Ep keeps rounding
                    ' error from removing a needed bin.
                    If PathLength <= TestLength - BinUnitOld + Ep Then
                        P.NumBins -= 1
                    End If
                    ' Add a bin if the bins still fall short of the path.
                    If TestLength + Ep < PathLength Then
                        P.NumBins += 1
                    End If
            End Select
        End If

        'New XMax
        P.XMax = P.XMin + CDbl(P.NumBins) * BinUnitOld

        'new Bin Width
        P.BinWidth = BinUnitOld
    End Sub

    Sub DrawLegend(ByRef hIn As HistogramType, ByRef g As Graphics)
        ' Mono cannot pass a record this large by value, so it comes by reference and is copied.
        Dim H As HistogramType = hIn
        Dim x1 As Integer, x2 As Integer
        Dim y2 As Integer

        x1 = H.Legend.Left
        If H.Legend.ShowLegend <> 0 Then
            x2 = H.Legend.Left + H.Legend.Width
            y2 = H.Legend.Top + H.Legend.Height

            ' Fill before frame so the fill does not cover the outline. Labels and entries are
            ' drawn last, on top.
            If H.Legend.ShowFill <> 0 Then
                FillPlotArea(H.Legend.Transparency, H.Legend.Fill, x1, x2, H.Legend.Top, y2, g)
            End If

            If H.Legend.ShowFrame <> 0 Then
                DrawRectangleOutline(H.Legend.Frame.Group(0).Transparency, H.Legend.Frame, x1, x2, H.Legend.Top, y2, g)
            End If

            LayoutLabels(3, H.Legend, g)

            DrawLegendEntries(3, H, g)
        End If
    End Sub

    Sub DrawLegendEntries(ByVal DrawWhat As Integer, ByRef H As HistogramType, ByRef g As Graphics)
        Dim Orig As Integer
        Dim i As Integer

        H.Legend.EntryId = 0
        ' Entry is created when it is Nothing, whichever kind of entry comes first.
        If IsNothing(H.Legend.Entry) Then ReDim H.Legend.Entry(0)
        i = 0
        ' EntryOrder needs at least six slots. Values 0 to 4 draw fixed entries, 5 draws line
        ' entries, and any other value draws nothing.
        Do
            Orig = H.Legend.EntryOrder(i)
            Select Case Orig
                Case 0 To 4
                    DrawLegend(DrawWhat, Orig, H, g)
                Case 5
                    LayoutLineEntries(DrawWhat, H.NumLines, H.Legend, H.ExtraLines, H.Line, H.Symbols, g)
            End Select
            i += 1
        Loop Until i > 5
    End Sub

End Module
End Namespace
