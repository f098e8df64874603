' Draws a single grid line in pixel space. A data position is taken as a ratio of the grid
' settings and mapped to pixels with the Meta slope and intercept. The line then spans the plot
' from axis minimum to maximum, is stretched by the Meta extents and the line's end additions, and
' is handed to PlotHelpers2.DrawLineSegment.
Namespace Charting
Partial Module PlotHelpers

    Sub DrawGridLine(ByVal ax As Integer, ByVal grp As Integer, ByVal gridtype As ChartStructures.GroupStatistics, ByVal Line As ChartStructures.LineType, ByVal Meta As ChartStructures.MetaType, ByVal Axis As ChartStructures.AxisParmsType, ByVal thickLine As ChartStructures.SymbolGroupsStructure, ByRef g As Graphics)

        Dim ii As Double, px As Integer, p1 As Integer, p2 As Integer

        Select Case ax

            Case 1 'vertical grid

                Line.Line.Grp = grp
                ' An OnOff of zero or less would divide by zero, so the line falls back to data
                ' value 0; for example, Major 10 with OnOff 2 puts it at 5.
                If gridtype.OnOff > 0 Then
                    ii = gridtype.Major / gridtype.OnOff
                Else
                    ii = 0
                End If

                ' CInt rounds to the nearest pixel, with halves going to the even integer.
                px = CInt((ii * Meta.SlopeX) + Meta.InterceptX)

                p1 = CInt((Meta.YMin * Meta.SlopeY) + Meta.InterceptY)
                p2 = CInt((Meta.YMax * Meta.SlopeY) + Meta.InterceptY)
                ' The two ends shift in opposite directions, so the end additions lengthen the
                ' span along Y.
                p1 = p1 + Meta.ExtendYTop + Line.LineAddEnds.AddToStart
                p2 = p2 - Meta.ExtendYBottom - Line.LineAddEnds.AddToEnd
                PlotHelpers2.DrawLineSegment(1, px, p1, px, p2, Line.Line, thickLine, g)

            Case 0 'horizontal grid
                Line.Line.Grp = grp
                If gridtype.OnOff > 0 Then
                    ii = gridtype.Minor / gridtype.OnOff
                Else
                    ii = 0
                End If
                px = CInt(ii * Meta.SlopeY + Meta.InterceptY)

                p1 = CInt(Meta.XMin * Meta.SlopeX + Meta.InterceptX)

                p2 = CInt(Meta.XMax * Meta.SlopeX + Meta.InterceptX)

                ' Both ends are pushed outward, widening the line past XMin and XMax.
                p1 = p1 - Meta.ExtendXLeft - Line.LineAddEnds.AddToStart

                p2 = p2 + Meta.ExtendXRight + Line.LineAddEnds.AddToEnd

                PlotHelpers2.DrawLineSegment(0, p1, px, p2, px, Line.Line, thickLine, g)

            ' Any ax other than 0 or 1 draws nothing.
            Case Else

        End Select


    End Sub


End Module

End Namespace
