' Prepares the data behind mixed-model power charts and the model inputs those charts use. Each of
' the three plot routines follows the same path. It fills a row-by-column PlotArray from MxM.Power
' and turns the rows chosen for X and Y into grouped points through
' PassChartCalculator.ResolveStep. It then gets titles from BuildChartTitles, records a unique
' metafile name on MxM, optionally lets the user edit in ScatterPlotFrm1, and ends with
' AxisTextDrawing.PreparePlot. ComputeMarginalMeans reads a grid of cell means from the
' spreadsheet into MxM.Mdl, builds every marginal average over four terms, centers them on the
' grand mean and then calls ModelHelpers.AdjustTermMeans. BuildTimeAxis fills MxM.Mdl.TimeValues,
' one value per row, from the text in MxM.Mdl.TMin, and NormalizeMagnitude and
' ScaleAndCenterValues are standalone numeric helpers.
Option Strict Off
Option Explicit On

Imports PASS_2010

Namespace Charting
Module PowerPlotHelpers

    ''' <summary>
    ''' Returns a factor between 0.01 and 10: the magnitude of Value divided by 100. A magnitude
    ''' below 1 or above 1000 is replaced by 100, so the result falls back to 1. Because Value is
    ''' ByRef, the caller's variable is overwritten with the adjusted magnitude. For example, -250
    ''' becomes 250 and the function returns 2.5, while 0.5 becomes 100 and it returns 1.
    ''' </summary>
    Public Function NormalizeMagnitude(ByRef Value As Double) As Double
        Value = Math.Abs(Value)
        If Value < 1.0# Then Value = 100.0#
        If Value > 1000.0# Then Value = 100.0#
        Return Value / 100.0#
    End Function

    ''' <summary>
    ''' Fills Scaled(1..Count) with Data divided by its range, then shifted so the scaled values
    ''' average zero, and returns that range through Range. Data is read from index 1, so it must
    ''' have at least Count+1 elements. Example: Data 2, 4, 6 gives Range 4, scaled values 0.5, 1
    ''' and 1.5 with mean 1, and final values -0.5, 0 and 0.5.
    ''' </summary>
    Public Sub ScaleAndCenterValues(ByRef Count As Integer, ByRef Data() As Double, ByRef Range As Double, ByRef Scaled() As Double)
        ' With no values, Scaled and Range are left exactly as the caller passed them.
        If Count < 1 Then Return
        ' Index 0 of Scaled is allocated but never written; results live in 1..Count.
        ReDim Scaled(Count)
        Dim j As Integer
        Dim MaxValue, MeanValue As Double
        ' Starts above any finite data value so the first element always becomes the minimum.
        Dim MinValue As Double = 1.7E+308
        MaxValue = AppGlobals.MinDoubleLimit
        Dim Total As Double
        For j = 1 To Count
            If MinValue > Data(j) Then MinValue = Data(j)
            If MaxValue < Data(j) Then MaxValue = Data(j)
        Next
        ' Equal values mean a zero range, which cannot be divided by, so every scaled value is set
        ' to zero and Range reports 0.
        If MaxValue = MinValue Then
            Range = 0.0#
            For j = 1 To Count
                Scaled(j) = 0.0#
            Next
        Else
            Range = MaxValue - MinValue
            Total = 0.0#
            For j = 1 To Count
                ' Division is by the range alone without subtracting the minimum; the mean
                ' subtraction below is what removes the constant offset.
                Scaled(j) = Data(j) / Range
                Total = Total + Scaled(j)
            Next
            MeanValue = Total / Count
            For j = 1 To Count
                Scaled(j) = Scaled(j) - MeanValue
            Next
        End If
    End Sub

    ''' <summary>
    ''' Plots power against sample size for the current combination, term and alpha. Each
    ''' sample-size array gets three groups from the simulation results: upper confidence limit,
    ''' point value and lower limit. PlotArray row 1 holds sample size, row 3 the plotted value, row
    ''' 4 alpha, row 5 the combination label, and row 6 the group number 1 to 3, which is the
    ''' grouping row.
    ''' </summary>
    Public Sub PlotPowerByCombination(ByRef pn As Integer, ByRef MxM As MixedModelData.MxM_Type, ByRef EditInfo() As PassStructures.WorksheetData)
        Dim Trans As PassStructures.PassChartTitlesType
        Dim ConfBoxWk As ConfidenceTypes.ConLimType
        Dim ChartInfo As Charting2.SpInParmsType
        Dim XXX As Double
        Dim SimAlphaBoxWk As Double
        Dim PlotArray(,) As Double
        Dim GroupLabels(3) As String
        ' The two limit labels wrap MxM.SimAlphaStr between resource strings, and index 2 labels
        ' the middle group. Group j in the loop below is named by GroupLabels(j).
        GroupLabels(1) = StringTable5.GetResourceId(295959) & MxM.SimAlphaStr & StringTable5.GetResourceId(1178242)
        GroupLabels(2) = StringTable5.GetResourceId(1178267)
        GroupLabels(3) = StringTable5.GetResourceId(295888) & MxM.SimAlphaStr & StringTable5.GetResourceId(1178242)
        Dim CharColAddr() As Integer
        Dim jPt, iPt, p, j, i, NRows As Integer
        Dim NLevels() As Integer
        Dim GrAxisLab() As String
        Dim XYData() As Charting2.PlotArrayType
        '
        PassChartCalculator.ApplyDefaultDisplay(2, MxM.C(pn), MxM.P(pn), EditInfo)
        '----------------------------------------------------
        MxM.P(1).NP = 6
        ' NP, stored on P(1) whatever pn is, sets the number of PlotArray rows and sizes the
        ' level, column-address and label arrays. GrAxisLab gets one extra slot so index 0 can
        ' hold the test name.
        ReDim NLevels(MxM.P(1).NP)
        ReDim CharColAddr(MxM.P(1).NP)
        ReDim GrAxisLab(MxM.P(1).NP + 1)
        ' These choose which PlotArray rows become the X axis, the grouping and the Y value.
        ' ResolveStep and BuildChartTitles both read them, so they must match the rows filled
        ' below.
        MxM.HortAxis = 1
        MxM.Grouping = 6
        MxM.SolveFor = 3
        MxM.P(pn).PowerId = 3
        ' NLevels gives the number of distinct levels for each PlotArray row; the grouping row has
        ' three, one each for the upper, point and lower series.
        NLevels(MxM.HortAxis) = MxM.Mdl.NumNArrays
        NLevels(MxM.Grouping) = 3
        NLevels(MxM.SolveFor) = 1
        NLevels(4) = MxM.NumAlphas
        NLevels(2) = MxM.Mdl.NumTermsUsed
        NLevels(5) = MxM.Mdl.NumDDiffCombos
        ' These Trans fields are read by BuildChartTitles; KStr carries the label of the single
        ' term being plotted.
        Trans.LeadFlag = 0
        Trans.KFlag = 2
        Trans.Kjt = 2
        Trans.KStr = MxM.Mdl.TermUsed(MxM.jTrm).LabelNoStar
        ' -----------------------------------
        CharColAddr(1) = 0
        CharColAddr(2) = 0
        ' A worksheet value of 0 gives -1 here, which is replaced by 3; any other value n becomes
        ' n-1.
        CharColAddr(3) = EditInfo(165).Values(0) - 1
        If CharColAddr(3) = -1 Then CharColAddr(3) = 3
        CharColAddr(4) = EditInfo(165).Values(0) - 1
        If CharColAddr(4) = -1 Then CharColAddr(4) = 3
        ' Set after ApplyDefaultDisplay so this chart always passes display mode 0 to ResolveStep,
        ' whatever the defaults chose.
        MxM.P(pn).PowerDisplay = 0
        ' -----------------------------------
        GrAxisLab(0) = Trim(EditInfo(175).Values(0))
        GrAxisLab(1) = Trim(EditInfo(172).Values(0))
        GrAxisLab(2) = Trim(EditInfo(170).Values(0))
        GrAxisLab(3) = Trim(EditInfo(174).Values(0))
        GrAxisLab(4) = Trim(EditInfo(173).Values(0))
        GrAxisLab(6) = StringTable5.GetResourceId(1178306)
        ' MultipleDDiffTerm selects one of three cases. A value of -1 takes a worksheet label, 0
        ' leaves row 5 unlabeled, and a positive value is the index of a model term whose label is
        ' used.
        If MxM.Mdl.MultipleDDiffTerm = -1 Then
            GrAxisLab(5) = Trim(EditInfo(171).Values(0))
            CharColAddr(5) = 0
        ElseIf MxM.Mdl.MultipleDDiffTerm = 0 Then
            GrAxisLab(5) = ""
            CharColAddr(5) = 0
        Else
            GrAxisLab(5) = MxM.Mdl.Term(MxM.Mdl.MultipleDDiffTerm).LabelNoStar
            ' A nonempty prefix in EditInfo(176) is joined to the term label. If its last
            ' character equals resource 55889, resource 55617 is appended after the label;
            ' otherwise resource 80413 goes between prefix and label.
            If Len(EditInfo(176).Values(0)) > 0 Then
                If Right(EditInfo(176).Values(0), 1) = StringTable5.GetResourceId(55889) Then
                    GrAxisLab(5) = EditInfo(176).Values(0) & GrAxisLab(5) & StringTable5.GetResourceId(55617)
                Else
                    GrAxisLab(5) = EditInfo(176).Values(0) & StringTable5.GetResourceId(80413) & GrAxisLab(5)
                End If
            End If
            ' The same one-based to zero-based shift as above, but without the fallback for 0.
            CharColAddr(5) = EditInfo(45).Values(0) - 1
        End If
        ' ----------------------------------------------------------------------------
        ReDim PlotArray(MxM.P(1).NP, 3 * MxM.Mdl.NumNArrays + 1)
        '
        ChartInfo.NumGroups = 3
        ' NRows is the largest possible number of points, one per column; XYData is sized from it,
        ' so accepted points can never overrun it.
        NRows = 3 * MxM.Mdl.NumNArrays
        ReDim ChartInfo.GroupName(ChartInfo.NumGroups)
        ' NumRows counts only accepted points and doubles as the next XYData index.
        ChartInfo.NumRows = 0
        ReDim XYData(NRows)
        p = 0
        ' Column p runs from 1 to 3*NumNArrays; sample-size array i fills columns 3i-2, 3i-1 and
        ' 3i with groups 1, 2 and 3. Example: with two arrays, i=2 and j=3 fill column 6.
        For i = 1 To MxM.Mdl.NumNArrays
            For j = 1 To 3
                p = p + 1
                PlotArray(1, p) = MxM.Power(i, MxM.Combo, MxM.jTrm + 1, MxM.jAlpha).SampleSize
                ' Row 2 is unused by this chart and holds -1.
                PlotArray(2, p) = -1
                SimAlphaBoxWk = MxM.SimAlpha
                ' The interval is recomputed only on the j=1 pass, and ConfBoxWk is reused by the
                ' j=2 and j=3 passes of the same i. Group 1 must therefore stay first in the loop,
                ' or later groups would read the previous array's limits.
                If j = 1 Then ProportionIntervals.ComputeLimitsByCount(SimAlphaBoxWk, MxM.Power(i, MxM.Combo, MxM.jTrm + 1, MxM.jAlpha).NumSimulations, MxM.Power(i, MxM.Combo, MxM.jTrm + 1, MxM.jAlpha).NumRejects, ConfBoxWk)
                ' Group 1 takes the upper limit, group 2 the point value and group 3 the lower
                ' limit, matching the order of GroupLabels.
                Select Case j
                    Case 1
                        PlotArray(3, p) = ConfBoxWk.Upper
                    Case 3
                        PlotArray(3, p) = ConfBoxWk.Lower
                    Case 2
                        PlotArray(3, p) = ConfBoxWk.Value
                End Select
                '
                PlotArray(4, p) = MxM.Power(i, MxM.Combo, MxM.jTrm + 1, MxM.jAlpha).Alpha
                ' Row 5 records the combination. It is the combo index when MultipleDDiffTerm is
                ' -1, 1 when it is 0, and otherwise that term's DDiffCombo entry for the current
                ' combo.
                If MxM.Mdl.MultipleDDiffTerm = -1 Then
                    PlotArray(5, p) = MxM.Combo
                ElseIf MxM.Mdl.MultipleDDiffTerm = 0 Then
                    PlotArray(5, p) = 1
                Else
                    PlotArray(5, p) = MxM.Mdl.Term(MxM.Mdl.MultipleDDiffTerm).DDiffCombo(MxM.Combo)
                End If
                PlotArray(6, p) = j
                '
                iPt = i
                jPt = j
                Dim XX, YY As Double
                ' X and Y come from the rows picked by HortAxis and SolveFor. A result equal to
                ' AppGlobals.MinDoubleLimit is treated as missing, and the point is then left out
                ' of XYData.
                XX = PassChartCalculator.ResolveStep(MxM.HortAxis, 3, MxM.P(pn).PowerDisplay, PlotArray(MxM.HortAxis, p))
                YY = PassChartCalculator.ResolveStep(MxM.SolveFor, 3, MxM.P(pn).PowerDisplay, PlotArray(MxM.SolveFor, p))
                If XX <> AppGlobals.MinDoubleLimit And YY <> AppGlobals.MinDoubleLimit And XXX <> AppGlobals.MinDoubleLimit Then
                    ChartInfo.NumRows = ChartInfo.NumRows + 1
                    With XYData(ChartInfo.NumRows)
                        .X = XX
                        .Y = YY
                        .Group = j
                    End With
                    ' A group is named only when one of its points is accepted, so a group with no
                    ' plotted points keeps no name.
                    ChartInfo.GroupName(jPt) = GroupLabels(j)
                End If
            Next
        Next
        '
        Trans.TestName = GrAxisLab(0)
        Trans.WithFlag = 3
        ' BuildChartTitles receives the filled column count p along with the axis choices, levels,
        ' labels and data, and writes into ChartInfo and MxM.P(pn). It runs before the metafile
        ' name and form type are set on ChartInfo.
        PassChartCalculator.BuildChartTitles(Trans, p, NLevels, CharColAddr, MxM.SolveFor, MxM.HortAxis, MxM.Grouping, PlotArray, GrAxisLab, ChartInfo, MxM.P(pn))
        '
        ' Get a unique meta file name
        '
        MxM.NumPlots3 = MxM.NumPlots3 + 1
        ' ReDim Preserve keeps the names of earlier plots. NumPlots3 and WmfName3 serve only this
        ' chart kind and gain one entry per call.
        ReDim Preserve MxM.WmfName3(MxM.NumPlots3)
        MxM.WmfName3(MxM.NumPlots3) = FileUtilities.GenerateUniqueName(StringTable5.GetResourceId(1178345), StringTable5.GetResourceId(987045))
        ChartInfo.MetaFileName = MxM.WmfName3(MxM.NumPlots3)
        ' A nonzero worksheet value turns on the interactive editing step before the plot is
        ' prepared.
        ChartInfo.EditInteractive = EditInfo(25).Values(0)
        '
        ChartInfo.FormType = 14
        '
        If ChartInfo.EditInteractive <> 0 Then
            ' The dialog is given ChartInfo and XYData through AppHelpers.DeepClone. Of its
            ' results, only InString is written back, and only when the dialog was not cancelled.
            ' The default form instance is disposed afterwards, and the final plot uses the local
            ' ChartInfo and XYData.
            Dim frm As ScatterPlotFrm1 = ScatterPlotFrm1
            frm._plotInput.SPL = AppHelpers.DeepClone(ChartInfo)
            frm._plotInput.SPL.GraphicsInitType = 2
            frm._plotInput.InString = EditInfo(17).Values(0)
            frm._plotInput.XYData = AppHelpers.DeepClone(XYData)
            Dim DlgRslt As DialogResult = ScatterPlotFrm1.ShowDialog()
            If Not ScatterPlotFrm1.Cancelled Then EditInfo(17).Values(0) = frm._plotInput.InString
            ScatterPlotFrm1.Dispose()
        End If
        '
        AxisTextDrawing.PreparePlot(ChartInfo, XYData, EditInfo(17).Values(0))
    End Sub
    '
    Public Sub PlotPowerByTerm(ByRef pn As Integer, ByRef MxM As MixedModelData.MxM_Type, ByRef EditInfo() As PassStructures.WorksheetData)
        '========
        Dim Trans As PassStructures.PassChartTitlesType
        '
        Dim ChartInfo As Charting2.SpInParmsType
        Dim XXX As Double
        Dim PlotArray(,) As Double
        Dim CharColAddr() As Integer
        Dim jPt, iPt, jI1, i, j, NRows As Integer
        Dim NLevels() As Integer
        Dim GrAxisLab() As String
        Dim XYData() As Charting2.PlotArrayType
        '
        PassChartCalculator.ApplyDefaultDisplay(2, MxM.C(pn), MxM.P(pn), EditInfo)
        '
        MxM.P(1).NP = 5
        ReDim NLevels(MxM.P(1).NP)
        ReDim CharColAddr(MxM.P(1).NP)
        ReDim GrAxisLab(MxM.P(1).NP + 1)
        MxM.HortAxis = 1
        MxM.Grouping = 2
        MxM.SolveFor = 3
        MxM.P(pn).PowerId = 3
        ' The grouping row has one level per used term; no level count is given for row 5 here.
        NLevels(MxM.HortAxis) = MxM.Mdl.NumNArrays
        NLevels(MxM.Grouping) = MxM.Mdl.NumTermsUsed
        NLevels(MxM.SolveFor) = 1
        NLevels(4) = MxM.NumAlphas
        ' Only LeadFlag is set here; KFlag, Kjt and KStr keep their default values.
        Trans.LeadFlag = 0
        '
        CharColAddr(1) = 0
        CharColAddr(2) = 0
        ' As in the other plots, a worksheet value of 0 maps to column address 3.
        CharColAddr(3) = EditInfo(165).Values(0) - 1
        If CharColAddr(3) = -1 Then CharColAddr(3) = 3
        CharColAddr(4) = EditInfo(165).Values(0) - 1
        If CharColAddr(4) = -1 Then CharColAddr(4) = 3
        MxM.P(pn).PowerDisplay = 0
        GrAxisLab(0) = Trim(EditInfo(175).Values(0))
        GrAxisLab(1) = Trim(EditInfo(172).Values(0))
        GrAxisLab(2) = Trim(EditInfo(170).Values(0))
        GrAxisLab(3) = Trim(EditInfo(174).Values(0))
        GrAxisLab(4) = Trim(EditInfo(173).Values(0))
        If MxM.Mdl.MultipleDDiffTerm = -1 Then
            GrAxisLab(5) = Trim(EditInfo(171).Values(0))
            CharColAddr(5) = 0
        ElseIf MxM.Mdl.MultipleDDiffTerm = 0 Then
            GrAxisLab(5) = ""
            CharColAddr(5) = 0
        Else
            GrAxisLab(5) = MxM.Mdl.Term(MxM.Mdl.MultipleDDiffTerm).LabelNoStar
            If Len(EditInfo(176).Values(0)) > 0 Then
                If Right(EditInfo(176).Values(0), 1) = StringTable5.GetResourceId(55889) Then
                    GrAxisLab(5) = EditInfo(176).Values(0) & GrAxisLab(5) & StringTable5.GetResourceId(55617)
                Else
                    GrAxisLab(5) = EditInfo(176).Values(0) & StringTable5.GetResourceId(80413) & GrAxisLab(5)
                End If
            End If
            CharColAddr(5) = EditInfo(45).Values(0) - 1
        End If
        ' Each (array, term) pair gets one column, numbered (i-1)*NumTermsUsed + j. Example: with
        ' 3 arrays and 2 terms, array 2 and term 1 land in column 3, and the last column used is
        ' 6.
        ReDim PlotArray(MxM.P(1).NP, MxM.Mdl.NumTermsUsed * MxM.Mdl.NumNArrays + 1)
        ChartInfo.NumGroups = MxM.Mdl.NumTermsUsed
        NRows = MxM.Mdl.NumTermsUsed * MxM.Mdl.NumNArrays
        ReDim ChartInfo.GroupName(ChartInfo.NumGroups)
        ChartInfo.NumRows = 0
        ReDim XYData(NRows)
        jI1 = 0
        For i = 1 To MxM.Mdl.NumNArrays
            For j = 1 To MxM.Mdl.NumTermsUsed
                jI1 = jI1 + 1
                ' The third Power index is j+1, so used term j reads slot j+1; the other two plots
                ' read slot jTrm+1 for their single term.
                PlotArray(1, jI1) = MxM.Power(i, MxM.Combo, j + 1, MxM.jAlpha).SampleSize
                PlotArray(2, jI1) = j 'Grouping
                PlotArray(3, jI1) = MxM.Power(i, MxM.Combo, j + 1, MxM.jAlpha).Power
                PlotArray(4, jI1) = MxM.Power(i, MxM.Combo, j + 1, MxM.jAlpha).Alpha
                If MxM.Mdl.MultipleDDiffTerm = -1 Then
                    PlotArray(5, jI1) = MxM.Combo
                ElseIf MxM.Mdl.MultipleDDiffTerm = 0 Then
                    ' A zero MultipleDDiffTerm stores AppGlobals.MinDoubleLimit in row 5 here, not
                    ' the 1 used by the other two plots.
                    PlotArray(5, jI1) = AppGlobals.MinDoubleLimit
                Else
                    PlotArray(5, jI1) = MxM.Mdl.Term(MxM.Mdl.MultipleDDiffTerm).DDiffCombo(MxM.Combo)
                End If
                iPt = i
                jPt = j
                Dim XX, YY As Double
                XX = PassChartCalculator.ResolveStep(MxM.HortAxis, 3, MxM.P(pn).PowerDisplay, PlotArray(MxM.HortAxis, jI1))
                YY = PassChartCalculator.ResolveStep(MxM.SolveFor, 3, MxM.P(pn).PowerDisplay, PlotArray(MxM.SolveFor, jI1))
                If XX <> AppGlobals.MinDoubleLimit And YY <> AppGlobals.MinDoubleLimit And XXX <> AppGlobals.MinDoubleLimit Then
                    ChartInfo.NumRows = ChartInfo.NumRows + 1
                    With XYData(ChartInfo.NumRows)
                        .X = XX
                        .Y = YY
                        .Group = j
                    End With
                    ' Group j is named by the label of the model term that used-term entry j
                    ' points to through TrmUsed.
                    ChartInfo.GroupName(jPt) = MxM.Mdl.Term(MxM.Mdl.TermUsed(j).TrmUsed).LabelNoStar
                End If
            Next
        Next
        '
        Trans.TestName = GrAxisLab(0)
        Trans.WithFlag = 1
        ' jI1 now equals the number of filled columns, NumTermsUsed*NumNArrays.
        PassChartCalculator.BuildChartTitles(Trans, jI1, NLevels, CharColAddr, MxM.SolveFor, MxM.HortAxis, MxM.Grouping, PlotArray, GrAxisLab, ChartInfo, MxM.P(pn))
        '
        MxM.NumPlots1 = MxM.NumPlots1 + 1
        ReDim Preserve MxM.WmfName1(MxM.NumPlots1)
        '
        ' Get a unique meta file name
        MxM.WmfName1(MxM.NumPlots1) = FileUtilities.GenerateUniqueName(StringTable5.GetResourceId(1178345), StringTable5.GetResourceId(987045))
        ChartInfo.MetaFileName = MxM.WmfName1(MxM.NumPlots1)
        ChartInfo.EditInteractive = EditInfo(25).Values(0)
        ChartInfo.FormType = 14
        ' Interactive editing works as in the other plots: only the edited text returns, and only
        ' when the dialog is not cancelled.
        If ChartInfo.EditInteractive <> 0 Then
            Dim frm As ScatterPlotFrm1 = ScatterPlotFrm1
            frm._plotInput.SPL = AppHelpers.DeepClone(ChartInfo)
            frm._plotInput.SPL.GraphicsInitType = 2
            frm._plotInput.InString = EditInfo(17).Values(0)
            frm._plotInput.XYData = AppHelpers.DeepClone(XYData)
            Dim DlgRslt As DialogResult = ScatterPlotFrm1.ShowDialog()
            If Not ScatterPlotFrm1.Cancelled Then EditInfo(17).Values(0) = frm._plotInput.InString
            ScatterPlotFrm1.Dispose()
        End If
        AxisTextDrawing.PreparePlot(ChartInfo, XYData, EditInfo(17).Values(0))
        '
    End Sub

    ''' <summary>
    ''' Plots power against sample size for the current term and alpha, with one group per
    ''' combination from 1 to NumDDiffCombos. PlotArray row 5 holds the combination label and is the
    ''' grouping row; row 2 holds -1.
    ''' </summary>
    Public Sub PlotPowerByDDiffCombo(ByRef pn As Integer, ByRef MxM As MixedModelData.MxM_Type, ByRef EditInfo() As PassStructures.WorksheetData)
        '========
        Dim Trans As PassStructures.PassChartTitlesType
        '
        Dim ChartInfo As Charting2.SpInParmsType
        Dim XXX As Double
        Dim PlotArray(,) As Double
        Dim CharColAddr() As Integer
        Dim jPt, iPt, jI1, j, i, NRows As Integer
        Dim NLevels() As Integer
        Dim GrAxisLab() As String
        Dim XYData() As Charting2.PlotArrayType
        '
        PassChartCalculator.ApplyDefaultDisplay(2, MxM.C(pn), MxM.P(pn), EditInfo)
        '
        MxM.P(1).NP = 5
        ReDim NLevels(MxM.P(1).NP)
        ReDim CharColAddr(MxM.P(1).NP)
        ReDim GrAxisLab(MxM.P(1).NP + 1)
        MxM.HortAxis = 1
        MxM.Grouping = 5
        MxM.SolveFor = 3
        MxM.P(pn).PowerId = 3
        NLevels(MxM.HortAxis) = MxM.Mdl.NumNArrays
        ' The grouping row has one level per combination; NLevels(2) still records NumTermsUsed
        ' for the titles.
        NLevels(MxM.Grouping) = MxM.Mdl.NumDDiffCombos
        NLevels(MxM.SolveFor) = 1
        NLevels(4) = MxM.NumAlphas
        NLevels(2) = MxM.Mdl.NumTermsUsed
        Trans.LeadFlag = 0
        Trans.KFlag = 2
        Trans.Kjt = 2
        Trans.KStr = MxM.Mdl.TermUsed(MxM.jTrm).LabelNoStar
        '
        CharColAddr(1) = 0
        CharColAddr(2) = 0
        CharColAddr(3) = EditInfo(165).Values(0) - 1
        If CharColAddr(3) = -1 Then CharColAddr(3) = 3
        CharColAddr(4) = EditInfo(165).Values(0) - 1
        If CharColAddr(4) = -1 Then CharColAddr(4) = 3
        MxM.P(pn).PowerDisplay = 0
        GrAxisLab(0) = Trim(EditInfo(175).Values(0))
        GrAxisLab(1) = Trim(EditInfo(172).Values(0))
        GrAxisLab(2) = Trim(EditInfo(170).Values(0))
        GrAxisLab(3) = Trim(EditInfo(174).Values(0))
        GrAxisLab(4) = Trim(EditInfo(173).Values(0))
        If MxM.Mdl.MultipleDDiffTerm = -1 Then
            GrAxisLab(5) = Trim(EditInfo(171).Values(0))
            CharColAddr(5) = 0
        ElseIf MxM.Mdl.MultipleDDiffTerm = 0 Then
            GrAxisLab(5) = ""
            CharColAddr(5) = 0
        Else
            GrAxisLab(5) = MxM.Mdl.Term(MxM.Mdl.MultipleDDiffTerm).LabelNoStar
            If Len(EditInfo(176).Values(0)) > 0 Then
                If Right(EditInfo(176).Values(0), 1) = StringTable5.GetResourceId(55889) Then
                    GrAxisLab(5) = EditInfo(176).Values(0) & GrAxisLab(5) & StringTable5.GetResourceId(55617)
                Else
                    GrAxisLab(5) = EditInfo(176).Values(0) & StringTable5.GetResourceId(80413) & GrAxisLab(5)
                End If
            End If
            CharColAddr(5) = EditInfo(45).Values(0) - 1
        End If
        ' Each (array, combination) pair gets column (i-1)*NumDDiffCombos + j.
        ReDim PlotArray(MxM.P(1).NP, MxM.Mdl.NumDDiffCombos * MxM.Mdl.NumNArrays + 1)
        ChartInfo.NumGroups = MxM.Mdl.NumDDiffCombos
        NRows = MxM.Mdl.NumDDiffCombos * MxM.Mdl.NumNArrays
        ReDim ChartInfo.GroupName(ChartInfo.NumGroups)
        ChartInfo.NumRows = 0
        ReDim XYData(NRows)
        jI1 = 0
        For i = 1 To MxM.Mdl.NumNArrays
            For j = 1 To MxM.Mdl.NumDDiffCombos
                jI1 = jI1 + 1
                ' The second Power index is the loop's combination j rather than MxM.Combo.
                PlotArray(1, jI1) = MxM.Power(i, j, MxM.jTrm + 1, MxM.jAlpha).SampleSize
                PlotArray(2, jI1) = -1
                PlotArray(3, jI1) = MxM.Power(i, j, MxM.jTrm + 1, MxM.jAlpha).Power
                PlotArray(4, jI1) = MxM.Power(i, j, MxM.jTrm + 1, MxM.jAlpha).Alpha
                If MxM.Mdl.MultipleDDiffTerm = -1 Then
                    ' When MultipleDDiffTerm is 0, every group stores 1 here, so all group names
                    ' built below read "1".
                    PlotArray(5, jI1) = j
                ElseIf MxM.Mdl.MultipleDDiffTerm = 0 Then
                    PlotArray(5, jI1) = 1
                Else
                    PlotArray(5, jI1) = MxM.Mdl.Term(MxM.Mdl.MultipleDDiffTerm).DDiffCombo(j)
                End If
                iPt = i
                jPt = j
                Dim XX, YY As Double
                XX = PassChartCalculator.ResolveStep(MxM.HortAxis, 3, MxM.P(pn).PowerDisplay, PlotArray(MxM.HortAxis, jI1))
                YY = PassChartCalculator.ResolveStep(MxM.SolveFor, 3, MxM.P(pn).PowerDisplay, PlotArray(MxM.SolveFor, jI1))
                If XX <> AppGlobals.MinDoubleLimit And YY <> AppGlobals.MinDoubleLimit And XXX <> AppGlobals.MinDoubleLimit Then
                    ChartInfo.NumRows = ChartInfo.NumRows + 1
                    With XYData(ChartInfo.NumRows)
                        .X = XX
                        .Y = YY
                        .Group = j
                    End With
                    ' Group names are the text of the row 5 value, e.g. a DDiffCombo entry of 3
                    ' gives "3".
                    ChartInfo.GroupName(j) = CStr(PlotArray(5, jI1))
                End If
            Next
        Next
        '
        Trans.TestName = GrAxisLab(0)
        Trans.WithFlag = 3
        PassChartCalculator.BuildChartTitles(Trans, jI1, NLevels, CharColAddr, MxM.SolveFor, MxM.HortAxis, MxM.Grouping, PlotArray, GrAxisLab, ChartInfo, MxM.P(pn))
        '
        MxM.NumPlots2 = MxM.NumPlots2 + 1
        ReDim Preserve MxM.WmfName2(MxM.NumPlots2)
        ' Get a unique meta file name
        MxM.WmfName2(MxM.NumPlots2) = FileUtilities.GenerateUniqueName(StringTable5.GetResourceId(1178345), StringTable5.GetResourceId(987045))
        ChartInfo.MetaFileName = MxM.WmfName2(MxM.NumPlots2)
        ChartInfo.EditInteractive = EditInfo(25).Values(0)
        ChartInfo.FormType = 14
        '
        If ChartInfo.EditInteractive <> 0 Then
            Dim frm As ScatterPlotFrm1 = ScatterPlotFrm1
            frm._plotInput.SPL = AppHelpers.DeepClone(ChartInfo)
            frm._plotInput.SPL.GraphicsInitType = 2
            frm._plotInput.InString = EditInfo(17).Values(0)
            frm._plotInput.XYData = AppHelpers.DeepClone(XYData)
            Dim DlgRslt As DialogResult = ScatterPlotFrm1.ShowDialog()
            If Not ScatterPlotFrm1.Cancelled Then EditInfo(17).Values(0) = frm._plotInput.InString
            ScatterPlotFrm1.Dispose()
        End If
        AxisTextDrawing.PreparePlot(ChartInfo, XYData, EditInfo(17).Values(0))
        '
    End Sub

    ''' <summary>
    ''' Loads the cell means for four crossed terms from the spreadsheet columns named in MeansIn
    ''' and fills Mean and Cnt. Each cell is stored alongside every marginal average, where index 0
    ''' on a term means averaged over that term. Everything except the grand mean is then centered
    ''' on BaselineMean.
    ''' </summary>
    Public Sub ComputeMarginalMeans(ByRef MxM As MixedModelData.MxM_Type, ByRef SpreadsheetFrm As PASS_2010.SpreadsheetFrm)
        '========
        Dim NumCols As Integer
        Dim ColToVar() As Integer
        Dim ValType As SpreadDefaults.ValueType
        Dim NumVars, i, j, k, l, RowWk As Integer
        Dim VV As Double
        '
        CellRangeParser.CollectColumnIndexes(0, MxM.Mdl.MeansIn, NumCols, ColToVar, SpreadsheetFrm)
        ' A column count that differs from the model's raises error 33000 with a resource message
        ' before anything in MxM.Mdl is changed.
        If NumCols <> MxM.Mdl.NumCols Then
            Err.Description = StringTable5.GetResourceId(1178352)
            Err.Raise(33000)
        End If
        '
        ' Redim with a zeroed array, then put results in it.
        '
        ReDim MxM.Mdl.Matrix_Renamed(MxM.Mdl.NumCols, MxM.Mdl.NumRows)
        ' Only Row and VarNo change per read, selecting the cell to fetch.
        ValType.InternalType = 0 ' Numeric or Empty
        MxM.Mdl.Matrix_Renamed(0, 0) = 0.0#
        For RowWk = 1 To MxM.Mdl.NumRows
            ValType.Row = RowWk
            For i = 1 To MxM.Mdl.NumCols
                ValType.VarNo = ColToVar(i)
                ' Model column i reads spreadsheet variable ColToVar(i), and the value is stored
                ' as Matrix_Renamed(i, RowWk).
                VV = CDbl(StatTransferBridge.ReadVariableValue(ValType, SpreadsheetFrm))
                ' Blank cells still add 1 to every Cnt below, so they pull the averages toward
                ' zero rather than being left out.
                If VV = AppGlobals.MinDoubleLimit Then VV = 0.0# ' For Empty Cells
                MxM.Mdl.Matrix_Renamed(i, RowWk) = VV
            Next
        Next
        ' ---------
        ' Zero the means
        ' Zero already handles blanks
        '
        ReDim MxM.Mdl.Mean(MxM.Mdl.Term(1).NumLevels, MxM.Mdl.Term(2).NumLevels, MxM.Mdl.Term(3).NumLevels, MxM.Mdl.Term(4).NumLevels)
        ' Mean and Cnt are freshly ReDim'd, so every entry starts at zero before the sums below.
        ReDim MxM.Mdl.Cnt(MxM.Mdl.Term(1).NumLevels, MxM.Mdl.Term(2).NumLevels, MxM.Mdl.Term(3).NumLevels, MxM.Mdl.Term(4).NumLevels)
        '
        For i = 1 To MxM.Mdl.Term(1).NumLevels
            For j = 1 To MxM.Mdl.Term(2).NumLevels
                ' The two flattened indexes into Matrix_Renamed are RowWk = j+(i-1)*L2 and NumVars
                ' = l+(k-1)*L4, where L2 and L4 are the level counts of terms 2 and 4. Example:
                ' with L2=3 and L4=2, cell (2,1,2,2) reads Matrix_Renamed(4, 4).
                RowWk = j + (i - 1) * MxM.Mdl.Term(2).NumLevels
                For k = 1 To MxM.Mdl.Term(3).NumLevels
                    For l = 1 To MxM.Mdl.Term(4).NumLevels
                        NumVars = l + (k - 1) * MxM.Mdl.Term(4).NumLevels
                        MxM.Mdl.Mean(i, j, k, l) = MxM.Mdl.Matrix_Renamed(RowWk, NumVars)
                        ' Each cell value is added to all 15 entries obtained by replacing one or
                        ' more of its indexes with 0, and the matching 15 Cnt entries each gain 1.
                        ' The cell entry itself is assigned, not summed.
                        MxM.Mdl.Mean(0, 0, 0, 0) = MxM.Mdl.Mean(0, 0, 0, 0) + MxM.Mdl.Mean(i, j, k, l)
                        MxM.Mdl.Mean(i, 0, 0, 0) = MxM.Mdl.Mean(i, 0, 0, 0) + MxM.Mdl.Mean(i, j, k, l)
                        MxM.Mdl.Mean(0, j, 0, 0) = MxM.Mdl.Mean(0, j, 0, 0) + MxM.Mdl.Mean(i, j, k, l)
                        MxM.Mdl.Mean(0, 0, k, 0) = MxM.Mdl.Mean(0, 0, k, 0) + MxM.Mdl.Mean(i, j, k, l)
                        MxM.Mdl.Mean(0, 0, 0, l) = MxM.Mdl.Mean(0, 0, 0, l) + MxM.Mdl.Mean(i, j, k, l)
                        '
                        MxM.Mdl.Mean(i, j, 0, 0) = MxM.Mdl.Mean(i, j, 0, 0) + MxM.Mdl.Mean(i, j, k, l)
                        MxM.Mdl.Mean(i, 0, k, 0) = MxM.Mdl.Mean(i, 0, k, 0) + MxM.Mdl.Mean(i, j, k, l)
                        MxM.Mdl.Mean(i, 0, 0, l) = MxM.Mdl.Mean(i, 0, 0, l) + MxM.Mdl.Mean(i, j, k, l)
                        '
                        MxM.Mdl.Mean(0, j, k, 0) = MxM.Mdl.Mean(0, j, k, 0) + MxM.Mdl.Mean(i, j, k, l)
                        MxM.Mdl.Mean(0, j, 0, l) = MxM.Mdl.Mean(0, j, 0, l) + MxM.Mdl.Mean(i, j, k, l)
                        '
                        MxM.Mdl.Mean(0, 0, k, l) = MxM.Mdl.Mean(0, 0, k, l) + MxM.Mdl.Mean(i, j, k, l)
                        '
                        MxM.Mdl.Mean(i, j, k, 0) = MxM.Mdl.Mean(i, j, k, 0) + MxM.Mdl.Mean(i, j, k, l)
                        MxM.Mdl.Mean(i, j, 0, l) = MxM.Mdl.Mean(i, j, 0, l) + MxM.Mdl.Mean(i, j, k, l)
                        '
                        MxM.Mdl.Mean(i, 0, k, l) = MxM.Mdl.Mean(i, 0, k, l) + MxM.Mdl.Mean(i, j, k, l)
                        '
                        MxM.Mdl.Mean(0, j, k, l) = MxM.Mdl.Mean(0, j, k, l) + MxM.Mdl.Mean(i, j, k, l)
                        '
                        MxM.Mdl.Cnt(0, 0, 0, 0) = MxM.Mdl.Cnt(0, 0, 0, 0) + 1.0#
                        MxM.Mdl.Cnt(i, 0, 0, 0) = MxM.Mdl.Cnt(i, 0, 0, 0) + 1.0#
                        MxM.Mdl.Cnt(0, j, 0, 0) = MxM.Mdl.Cnt(0, j, 0, 0) + 1.0#
                        MxM.Mdl.Cnt(0, 0, k, 0) = MxM.Mdl.Cnt(0, 0, k, 0) + 1.0#
                        MxM.Mdl.Cnt(0, 0, 0, l) = MxM.Mdl.Cnt(0, 0, 0, l) + 1.0#
                        '
                        MxM.Mdl.Cnt(i, j, 0, 0) = MxM.Mdl.Cnt(i, j, 0, 0) + 1.0#
                        MxM.Mdl.Cnt(i, 0, k, 0) = MxM.Mdl.Cnt(i, 0, k, 0) + 1.0#
                        MxM.Mdl.Cnt(i, 0, 0, l) = MxM.Mdl.Cnt(i, 0, 0, l) + 1.0#
                        '
                        MxM.Mdl.Cnt(0, j, k, 0) = MxM.Mdl.Cnt(0, j, k, 0) + 1.0#
                        MxM.Mdl.Cnt(0, j, 0, l) = MxM.Mdl.Cnt(0, j, 0, l) + 1.0#
                        '
                        MxM.Mdl.Cnt(0, 0, k, l) = MxM.Mdl.Cnt(0, 0, k, l) + 1.0#
                        '
                        MxM.Mdl.Cnt(i, j, k, 0) = MxM.Mdl.Cnt(i, j, k, 0) + 1.0#
                        MxM.Mdl.Cnt(i, j, 0, l) = MxM.Mdl.Cnt(i, j, 0, l) + 1.0#
                        '
                        MxM.Mdl.Cnt(i, 0, k, l) = MxM.Mdl.Cnt(i, 0, k, l) + 1.0#
                        '
                        MxM.Mdl.Cnt(0, j, k, l) = MxM.Mdl.Cnt(0, j, k, l) + 1.0#
                    Next
                Next
            Next
        Next
        '
        ' Calculate Means
        '
        For i = 0 To MxM.Mdl.Term(1).NumLevels
            For j = 0 To MxM.Mdl.Term(2).NumLevels
                For k = 0 To MxM.Mdl.Term(3).NumLevels
                    For l = 0 To MxM.Mdl.Term(4).NumLevels
                        ' Only entries with a zero index hold sums; full cells already hold single
                        ' values and are left alone. Example: two levels of term 1 with cells 4
                        ' and 8, and one level elsewhere, give Mean(0,0,0,0) = 12/2 = 6 and
                        ' Mean(0,1,1,1) = 6.
                        If i = 0 Or j = 0 Or k = 0 Or l = 0 Then
                            If MxM.Mdl.Cnt(i, j, k, l) > 0.0# Then
                                MxM.Mdl.Mean(i, j, k, l) = MxM.Mdl.Mean(i, j, k, l) / MxM.Mdl.Cnt(i, j, k, l)
                            End If
                        End If
                    Next
                Next
            Next
        Next
        ' Zero the means
        ' Zero already handles blank
        MxM.Mdl.BaselineMean = MxM.Mdl.Mean(0, 0, 0, 0)
        For i = 0 To MxM.Mdl.Term(1).NumLevels
            For j = 0 To MxM.Mdl.Term(2).NumLevels
                For k = 0 To MxM.Mdl.Term(3).NumLevels
                    For l = 0 To MxM.Mdl.Term(4).NumLevels
                        If i + j + k + l > 0 Then
                            MxM.Mdl.Mean(i, j, k, l) = MxM.Mdl.Mean(i, j, k, l) - MxM.Mdl.BaselineMean
                        End If
                    Next
                Next
            Next
        Next
        ' AdjustTermMeans is called with j from 1 to 15 only after centering, so it receives the
        ' centered values.
        For j = 1 To 15
            ModelHelpers.AdjustTermMeans(j, MxM)
        Next
    End Sub

    ''' <summary>
    ''' Fills MxM.Mdl.TimeValues(1..NumRows) from MxM.Mdl.TMin after trimming and upper-casing it.
    ''' If the first five characters match resource 318571, values are evenly spaced from a start to
    ''' an end; if the first four match resource 318582, the text gives a start and step with
    ''' optional grouped offsets. Any other text is read as a list of numbers.
    ''' </summary>
    Public Sub BuildTimeAxis(ByRef MxM As MixedModelData.MxM_Type)
        '========
        Dim DDiff, Offset As Double
        Dim GroupSize As Integer
        Dim SeriesVals() As Double
        ' TimeValues is reallocated to zeros on every call, so an early exit through FormError
        ' leaves all rows at 0.
        ReDim MxM.Mdl.TimeValues(MxM.Mdl.NumRows)
        Dim TEnd As Double
        Dim i, j, NChars, NVals As Integer
        Dim LVals(1) As String
        Dim TMinWk As String = UCase(Trim(MxM.Mdl.TMin))
        Dim T1 As Double
        If Left(TMinWk, 5) = StringTable5.GetResourceId(318571) Then
            NChars = Len(TMinWk)
            If NChars > 5 Then
                ' Everything after the keyword is split into values, which are read from LVals(1).
                TMinWk = Trim(Right(TMinWk, Len(TMinWk) - 5))
                NVals = TextUtilities.NormalizeAndSplit(TMinWk, LVals)
                Select Case NVals
                    Case 2
                        If IsNumeric(LVals(1)) Then
                            T1 = SpecialFunctions.ToDoubleSafe(LVals(1))
                        Else
                            T1 = 0.0#
                        End If
                        If IsNumeric(LVals(2)) Then
                            TEnd = SpecialFunctions.ToDoubleSafe(LVals(2))
                        Else
                            TEnd = 0.0#
                        End If
                        ' With fewer than two rows, DDiff stays 0 and the single value is the
                        ' start. Example: start 0, end 10 and 6 rows give a step of 2 and values
                        ' 0, 2, 4, 6, 8, 10.
                        If MxM.Mdl.NumRows >= 2 Then
                            DDiff = (TEnd - T1) / (MxM.Mdl.NumRows - 1)
                        End If
                    Case Else
                        ' Any count other than two values is reported through FormError, and
                        ' TimeValues stays all zeros.
                        MxM.FormError = StringTable5.GetResourceId(318300)
                        Exit Sub
                End Select
            Else
                ' The keyword with nothing after it is also reported through FormError.
                MxM.FormError = StringTable5.GetResourceId(318452)
                Exit Sub
            End If
            ' -----------------------------------------
            j = 0
            ' Each value is the previous one plus DDiff, so rounding accumulates along the rows
            ' rather than being recomputed from T1.
            For i = 1 To MxM.Mdl.NumRows
                If i = 1 Then
                    MxM.Mdl.TimeValues(i) = T1
                Else
                    MxM.Mdl.TimeValues(i) = MxM.Mdl.TimeValues(i - 1) + DDiff
                End If
                j = j + 1
            Next
        ElseIf Left(TMinWk, 4) = StringTable5.GetResourceId(318582) Then
            NChars = Len(TMinWk)
            If NChars > 4 Then
                TMinWk = Trim(Right(TMinWk, Len(TMinWk) - 4))
                NVals = TextUtilities.NormalizeAndSplit(TMinWk, LVals)
                Select Case NVals
                    ' With two values, the first is the start and the second the step, with
                    ' fallbacks 0 and 1 for nonnumeric text; Offset and GroupSize stay 0.
                    Case 2
                        If IsNumeric(LVals(1)) Then
                            T1 = SpecialFunctions.ToDoubleSafe(LVals(1))
                        Else
                            T1 = 0.0#
                        End If
                        If IsNumeric(LVals(2)) Then
                            DDiff = SpecialFunctions.ToDoubleSafe(LVals(2))
                        Else
                            DDiff = 1.0#
                        End If
                    Case 4
                        If IsNumeric(LVals(1)) Then
                            T1 = SpecialFunctions.ToDoubleSafe(LVals(1))
                        Else
                            T1 = 0.0#
                        End If
                        If IsNumeric(LVals(2)) Then
                            ' In the four-value form, step, offset and group size go through
                            ' AbsoluteNumericValue, and the group size is truncated by Int.
                            DDiff = SpecialFunctions.AbsoluteNumericValue(LVals(2))
                        Else
                            DDiff = 1.0#
                        End If
                        If IsNumeric(LVals(3)) Then
                            Offset = SpecialFunctions.AbsoluteNumericValue(LVals(3))
                        Else
                            Offset = 0.0#
                        End If
                        If IsNumeric(LVals(4)) Then
                            GroupSize = CInt(Int(SpecialFunctions.AbsoluteNumericValue(LVals(4))))
                        Else
                            GroupSize = 0
                        End If
                    ' Any other count, like a bare keyword, gives start 0, step 1 and offset 0, so
                    ' rows read 0, 1, 2 and so on.
                    Case Else
                        T1 = 0.0#
                        DDiff = 1.0#
                        Offset = 0.0#
                        GroupSize = 0
                End Select
            Else
                T1 = 0.0#
                DDiff = 1.0#
                Offset = 0.0#
                GroupSize = 0
            End If
            ' -----------------------------------------
            j = 0
            For i = 1 To MxM.Mdl.NumRows
                If i = 1 Then
                    MxM.Mdl.TimeValues(i) = T1
                Else
                    MxM.Mdl.TimeValues(i) = MxM.Mdl.TimeValues(i - 1) + DDiff
                End If
                j = j + 1
                ' j counts rows within the current group; after GroupSize rows it restarts and
                ' Offset is added again, and since each value builds on the previous one, the
                ' offsets accumulate. Example: start 0, step 1, offset 10 and group size 2 give 0,
                ' 1, 12, 13, 24. With group size 0, the offset is added to every row, including
                ' the first.
                If j > GroupSize Then
                    j = 1
                    MxM.Mdl.TimeValues(i) = MxM.Mdl.TimeValues(i) + Offset
                End If
            Next
        Else
            ' NVals is the number of values parsed from the text, and they are read from
            ' SeriesVals(1).
            NVals = TextUtilities.ParseNumericSeries(0, TMinWk, SeriesVals)
            If NVals > 0 Then
                j = 0
                For i = 1 To MxM.Mdl.NumRows
                    j = j + 1
                    ' A list shorter than NumRows repeats its last value, so the list 1, 3 with
                    ' four rows gives 1, 3, 3, 3; entries beyond NumRows are ignored.
                    If j > NVals Then j = NVals
                    MxM.Mdl.TimeValues(i) = SeriesVals(j)
                Next
                ' The filled values then go through SortRoutines.SortDoubles, so the order in
                ' which the list was typed need not match the final row order.
                SortRoutines.SortDoubles(MxM.Mdl.NumRows, MxM.Mdl.TimeValues)
            Else
                ' With no usable numbers, rows get 0, 1, 2 and so on up to NumRows-1.
                For i = 1 To MxM.Mdl.NumRows
                    MxM.Mdl.TimeValues(i) = i - 1
                Next
            End If
            ' --------------------------------------------------------------------
        End If
    End Sub

End Module
End Namespace
