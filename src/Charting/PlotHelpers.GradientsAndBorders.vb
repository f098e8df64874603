' Holds shared charting helpers: comparing two gradients, building linear gradient brushes from a
' fill description, drawing text centred on a point, and running modal editors for axis and border
' settings. Each editor works on deep-cloned copies. The caller's value is snapshotted, a separate
' copy is given to the form, and after the dialog closes the ByRef argument is replaced with a
' clone of either the form's result or the snapshot. The form is then disposed.
Imports PASS_2010

Namespace Charting
Partial Module PlotHelpers


#Region "Gradient Operations"
    ''' <summary>
    ''' Counts must match before any entry is compared. Positions and colors are then checked for
    ''' indices 1 to N. Any mismatch turns the True default into False.
    ''' </summary>
    Public Function AreGradientsEqual(ByRef g1 As GradientStructure, ByRef g2 As GradientStructure) As Boolean
        AreGradientsEqual = True
        Dim i As Integer
        If g1.N <> g2.N Then
            AreGradientsEqual = False
            Exit Function
        End If

        For i = 1 To g1.N
            If g1.Position(i) <> g2.Position(i) Then
                AreGradientsEqual = False
                Exit For
            End If
        Next

        For i = 1 To g1.N
            ' ToArgb compares packed alpha and RGB values, so colors that differ only in alpha
            ' count as different.
            If g1.Color(i).ToArgb <> g2.Color(i).ToArgb Then
                AreGradientsEqual = False
                Exit For
            End If
        Next
    End Function


    ''' <summary>
    ''' Both alignments are Center, so (x, y) is the middle of the text's layout box rather than its
    ''' top-left corner.
    ''' </summary>
    Public Sub DrawCenteredString(ByRef g As Graphics, ByRef b As Brush, ByRef f As Font, ByRef ss As String, ByRef x As Single, ByRef y As Single)
        Dim sf As New StringFormat
        sf.LineAlignment = StringAlignment.Center
        sf.Alignment = StringAlignment.Center

        g.DrawString(ss, f, b, x, y, sf)
        sf.Dispose()
    End Sub


    Public Sub CreateGradientBrush(ByVal n As Integer, ByRef g As FillStructure, ByRef b As Brush)


        Dim r1 As RectangleF = g.Bounds

        ' The rectangle is moved up by 0.05 and its height shrunk by 0.05. Both sizes are then
        ' floored at 0.001, because LinearGradientBrush rejects zero-sized rectangles. Example:
        ' height 0.05 gives Abs(0) = 0, which becomes 0.001; height 0.02 gives Abs(-0.03) = 0.03.
        r1.Y = r1.Y - 0.05F

        r1.Height = CSng(SpecialFunctions.Maximum(CDbl(Math.Abs(r1.Height - 0.05F)), 0.001))
        r1.Width = CSng(SpecialFunctions.Maximum(CDbl(Math.Abs(r1.Width)), 0.001))


        ' The Blue and Yellow end colors are overridden once InterpolationColors is assigned. The
        ' angle is mirrored, so an Angle of 90 is passed as 270.
        Dim gradBrush As New Drawing2D.LinearGradientBrush(r1, Color.Blue, Color.Yellow, 360 - g.Angle)

        ' The blend has N + 2 slots, two more than the gradient has stops.
        Dim filBlend As New Drawing2D.ColorBlend(g.Gradient.N + 2) '1--> start ,last-1 --> mid 2 color  , last -> end   {3}{3}{2}{2}{1}
        BuildGradientBlend(n, filBlend, g)
        gradBrush.InterpolationColors = filBlend    'Finally, give the brush the truth

        ' The caller receives a clone and owns it, so it must dispose it. The brush built here is
        ' disposed right away.
        b = CType(gradBrush.Clone, Drawing.Brush)
        gradBrush.Dispose()

    End Sub


    ''' <summary>
    ''' Same as the overload above, except that BuildGradientBlend is called without an index.
    ''' </summary>
    Public Sub CreateGradientBrush(ByRef g As FillStructure, ByRef b As Brush)

        Dim r1 As RectangleF = g.Bounds

        r1.Y = r1.Y - 0.05F

        r1.Height = CSng(SpecialFunctions.Maximum(CDbl(Math.Abs(r1.Height - 0.05F)), 0.001))
        r1.Width = CSng(SpecialFunctions.Maximum(CDbl(Math.Abs(r1.Width)), 0.001))


        Dim gradBrush As New Drawing2D.LinearGradientBrush(r1, Color.Blue, Color.Yellow, 360 - g.Angle)

        Dim filBlend As New Drawing2D.ColorBlend(g.Gradient.N + 2) '1--> start ,last-1 --> mid 2 color  , last -> end   {3}{3}{2}{2}{1}
        BuildGradientBlend(filBlend, g)
        gradBrush.InterpolationColors = filBlend    'Finally, give the brush the truth

        b = CType(gradBrush.Clone, Drawing.Brush)
        gradBrush.Dispose()
    End Sub
#End Region

    Public Sub ClearLineGroupStyles(ByRef l As LineGroupsStructure)
        Dim fDefault As LineDefaultStyleFrm = My.Forms.LineDefaultStyleFrm
        fDefault = Nothing
    End Sub




    ''' <summary>
    ''' On OK, SMeta becomes a clone of the form's sMetaChange. On cancel, it is restored from the
    ''' snapshot taken before the dialog opened.
    ''' </summary>
    Public Sub EditAxisExtension(ByRef SMeta As MetaType, ByRef sString As String, ByVal n As Integer)

        Dim slist1 As MetaType

        slist1 = CType(AppHelpers.DeepClone(SMeta), MetaType)

        Dim fExtend As AxisExtendFrm = My.Forms.AxisExtendFrm
        fExtend.sCustom = sString

        ' The form gets its own clone, so edits made in the dialog never touch SMeta directly.
        fExtend.sMetaChange = CType(AppHelpers.DeepClone(SMeta), MetaType)
        fExtend.nItem = n

        Dim fDi = fExtend.ShowDialog()
        ' The dialog's return value is not used. Whether to keep the edits depends only on the
        ' form's bCancel flag.
        If Not fExtend.bCancel Then
            SMeta = CType(AppHelpers.DeepClone(fExtend.sMetaChange), MetaType)
        Else
            SMeta = CType(AppHelpers.DeepClone(slist1), MetaType)
        End If
        ' Disposing the default My.Forms instance means the next access creates a fresh form
        ' instead of reusing the old state.
        fExtend.Dispose()
        fExtend = Nothing


    End Sub

    ''' <summary>
    ''' Box-plot border editor. The title is resource text 323226 followed by c, and n is passed to
    ''' the form as StateIndex.
    ''' </summary>
    Public Sub EditBorderBoxPlot(ByVal c As String, ByVal cmdBorder As System.Windows.Forms.Button, ByRef g00 As BorderBoxPlotType, ByVal n As Integer)
        Dim g1 As BorderBoxPlotType

        g1 = CType(AppHelpers.DeepClone(g00), BorderBoxPlotType)

        Dim fBorder As BorderBoxFrm = My.Forms.BorderBoxFrm
        fBorder.FormTitle = StringTable5.GetResourceId(323226) + c
        fBorder.PlotType = CType(AppHelpers.DeepClone(g00), BorderBoxPlotType)
        fBorder.StateIndex = n
        Dim Ok = fBorder.ShowDialog()
        If Not fBorder.Cancelled Then
            g00 = CType(AppHelpers.DeepClone(fBorder.PlotType), BorderBoxPlotType)
        Else
            g00 = CType(AppHelpers.DeepClone(g1), BorderBoxPlotType)
        End If
        fBorder.Dispose()
        fBorder = Nothing

    End Sub


    ''' <summary>
    ''' Dot-plot border editor. It follows the same snapshot, edit and restore steps, with N stored
    ''' in the form's _savedState.
    ''' </summary>
    Public Sub EditBorderDotPlot(ByVal c As String, ByVal cmdBorder As System.Windows.Forms.Button, ByRef g00 As BorderDotPlotType, ByVal N As Integer)
        Dim g1 As BorderDotPlotType

        g1 = CType(AppHelpers.DeepClone(g00), BorderDotPlotType)

        Dim fBorder As BorderDotFrm = My.Forms.BorderDotFrm
        fBorder._captionText = StringTable5.GetResourceId(323226) + c
        fBorder._plotSettings = CType(AppHelpers.DeepClone(g00), BorderDotPlotType)
        fBorder._savedState = N
        Dim Ok = fBorder.ShowDialog()
        If Not fBorder._cancelled Then
            g00 = CType(AppHelpers.DeepClone(fBorder._plotSettings), BorderDotPlotType)
        Else
            g00 = CType(AppHelpers.DeepClone(g1), BorderDotPlotType)
        End If


        fBorder.Dispose()
        fBorder = Nothing
    End Sub

    ''' <summary>
    ''' Trace border editor. It uses the same pattern, with the form's TraceOptions holding the
    ''' working copy and N stored in _savedIndex.
    ''' </summary>
    Public Sub EditBorderDTrace(ByVal c As String, ByVal cmdBorder As System.Windows.Forms.Button, ByRef g00 As BorderDTraceType, ByVal N As Integer)
        Dim g1 As BorderDTraceType

        g1 = CType(AppHelpers.DeepClone(g00), BorderDTraceType)

        Dim fBorder As BorderDTraceFrm = My.Forms.BorderDTraceFrm
        fBorder._traceName = StringTable5.GetResourceId(323226) + c
        fBorder.TraceOptions = CType(AppHelpers.DeepClone(g00), BorderDTraceType)
        fBorder._savedIndex = N
        Dim Ok = fBorder.ShowDialog()
        If Not fBorder._cancelled Then
            g00 = CType(AppHelpers.DeepClone(fBorder.TraceOptions), BorderDTraceType)
        Else
            g00 = CType(AppHelpers.DeepClone(g1), BorderDTraceType)
        End If


        fBorder.Dispose()
        fBorder = Nothing
    End Sub

    ''' <summary>
    ''' Histogram border editor. It uses the same pattern, with N assigned to the form's _numBars.
    ''' </summary>
    Public Sub EditBorderHisto(ByVal c As String, ByVal cmdBorder As System.Windows.Forms.Button, ByRef g00 As BorderHistoType, ByVal N As Integer)
        Dim g1 As BorderHistoType

        g1 = CType(AppHelpers.DeepClone(g00), BorderHistoType)

        Dim fBorder As BorderHistoFrm = My.Forms.BorderHistoFrm
        fBorder._histogramTitle = StringTable5.GetResourceId(323226) + c
        fBorder.BorderHistoSettings = CType(AppHelpers.DeepClone(g00), BorderHistoType)
        fBorder._numBars = N
        Dim Ok = fBorder.ShowDialog()
        If Not fBorder._cancelled Then
            g00 = CType(AppHelpers.DeepClone(fBorder.BorderHistoSettings), BorderHistoType)
        Else
            g00 = CType(AppHelpers.DeepClone(g1), BorderHistoType)
        End If


        fBorder.Dispose()
        fBorder = Nothing
    End Sub




End Module
End Namespace
