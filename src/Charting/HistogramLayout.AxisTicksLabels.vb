Option Strict Off
Option Explicit On
Namespace Charting
Partial Module HistogramLayout
	Public Sub ComputeAxisTicks(ByRef axis As Charting2.AxisParmsType, ByRef histo As HistoParmsType, ByVal fmt As String)
		Dim prevValue As Double
		Dim idx As Integer
		' *** DETERMINES IF USER HAND DEFINED ENDS OF AXIS FOR HISTO ***
		If axis.Ref.MinPlot = AppGlobals.MinDoubleLimit Then
			If axis.Ref.MaxPlot = AppGlobals.MinDoubleLimit Then
				axis.Ref.Minimum = axis.Ref.DataMinNice
				axis.Ref.Maximum = axis.Ref.DataMaxNice
			Else
				' *** USER HAND SCALE ***
				axis.Ref.Minimum = axis.Ref.DataMinNice
				axis.Ref.Maximum = axis.Ref.MaxPlot
			End If
		Else
			If axis.Ref.MaxPlot = AppGlobals.MinDoubleLimit Then
				' *** USER HAND SCALE ***
				axis.Ref.Minimum = axis.Ref.MinPlot
				axis.Ref.Maximum = axis.Ref.DataMaxNice
			Else
				' *** USER HAND SCALE ***
				axis.Ref.Minimum = axis.Ref.MinPlot
				axis.Ref.Maximum = axis.Ref.MaxPlot
			End If
		End If

		axis.Ref.MajorCount = histo.NumBins + 1
		axis.Ref.NumRefs = axis.Ref.MajorCount
		Dim increment As Double
		Dim binIdx As Integer
		' *** INTIALIZES THE REFERENCE TIC ARRAYS ***
		ReDim axis.Ref.RefValue(0)
		ReDim axis.Ref.RefLab(0)
		' A histogram drawn by group holds its bins in group rows from 1; row 0 only when pooled.
		binIdx = If(histo.HistoType = 2, 0, 1)
		' With no bins, only the one-element arrays from above remain and no labels are built.
		If histo.NumBins > 0 Then
			Dim count As Integer
			Dim maxRef As Double
			Dim refVal As Double = histo.Bins(binIdx, 1).Lower
			Dim skip As Integer = 0
			Dim boundStep, boundLeft As Integer
			Select Case axis.Ref.MajorType
				Case 4
					' *** SK - BIN BOUNDARIES
					Select Case histo.BinBndSkipType
						Case 0
							boundLeft = histo.NumBins
							boundStep = 10
							' Adds one skip for each full 10 bins. Example: 25 bins gives skip 2,
							' so every third boundary is labelled.
							Do While boundStep <= boundLeft
								skip = skip + 1
								boundLeft = boundLeft - boundStep
							Loop
						Case 1
							skip = histo.BinBndSkipCount
					End Select
				Case 5
					' *** SK - BIN MIDPOINTS
					Dim midStep, midLeft As Integer
					Select Case histo.BinMidSkipType
						Case 0
							midLeft = histo.NumBins
							midStep = 12
							' Same as boundaries but per 12 bins. Example: 30 bins gives skip 2.
							Do While midStep <= midLeft
								skip = skip + 1
								midLeft = midLeft - midStep
							Loop
						Case 1
							skip = histo.BinMidSkipCount
					End Select
			End Select

			' *** BINSIZE IS NOT NESSESARILY THE BIN SIZE, ITS THE INCREMENT
			' *** OF THE REFERENCE TIC VALUES ***
			increment = histo.BinWidth * (skip + 1)
			' A zero or negative step would keep the loops below from moving toward their bounds.
			If increment <= 0 Then
				increment = 1
			End If

			' *** DETERMIN MIN REF VALUE TO INCLUDE ALL BINS ***
			count = 0
			' Walks down from the first bin's lower edge until one step past Minimum, then steps
			' back. The result is the lowest grid value at or above Minimum. Example: edge 0, step
			' 1, Minimum -2.5 gives -2. The 5000 cap bounds the loop, and a billionth of the step
			' (steps of 0.1 from 10000.1 reach 10000.400000000001), or 1.0E-12 where that is less
			' (steps of 0.00001 from 100 reach 100.00003000000001), absorbs rounding. A Minimum above
			' the edge (typed inside the first bin) takes no step down; the start then steps up to
			' the first tick (edge or midpoint) at or above Minimum, as the axis has no tick before it,
			' short of passing Maximum.
			prevValue = refVal
			Do While axis.Ref.Minimum - refVal < Math.Max(increment * 0.000000001, AppGlobals.Epsilon12) And count < 5000
				count = count + 1
				prevValue = refVal
				refVal = refVal - increment
			Loop
			refVal = prevValue
			idx = 0
			Dim half As Double = If(axis.Ref.MajorType = 5, histo.BinWidth / 2, 0)
			Do While axis.Ref.Minimum - refVal - half > Math.Max(increment * 0.000000001, AppGlobals.Epsilon12) And prevValue + (idx + 1) * increment + half - axis.Ref.Maximum < Math.Max(increment * 0.000000001, AppGlobals.Epsilon12)
				idx = idx + 1
				refVal = prevValue + idx * increment
			Loop

			' *** DETERIMIN MAX REF VALUE NEEDED TO INCLUDE ALL BINS
			count = 0
			maxRef = refVal
			' The count of steps until maxRef passes Maximum becomes the tick count. Example:
			' start -2, step 1, Maximum 3 gives 6 ticks, -2 through 3.
			Do While maxRef - axis.Ref.Maximum < Math.Max(increment * 0.000000001, AppGlobals.Epsilon12) And count < 5000
				count = count + 1
				maxRef = refVal + count * increment
			Loop
			axis.Ref.MajorCount = count
			axis.Ref.NumRefs = axis.Ref.MajorCount

			' *** INTIALIZES THE REFERENCE TIC ARRAYS ***
			ReDim axis.Ref.RefValue(axis.Ref.MajorCount)
			ReDim axis.Ref.RefLab(axis.Ref.MajorCount)
			axis.Ref.RefValue(1) = refVal
			For idx = 2 To axis.Ref.MajorCount
				refVal = axis.Ref.RefValue(1) + (idx - 1) * increment
				axis.Ref.RefValue(idx) = refVal
			Next idx

			If axis.Ref.MajorType = 5 Then
				' *** FORCE REF VALUES TO BIN MIDPOINTS
				For idx = 1 To axis.Ref.MajorCount
					' The shift is half a bin, not half the increment, so ticks sit on bin centres
					' even when bins are skipped.
					axis.Ref.RefValue(idx) = axis.Ref.RefValue(idx) + histo.BinWidth / 2
				Next idx
				' *** KILL THE LAST TICS IF MAX IS GREATER THAN MAX FOR SOME REASON
				' (past it by more than the rounding allowance of the walks above: 0.35 on bins of 0.1
				' from 0 comes out 0.35000000000000003)
				If axis.Ref.RefValue(axis.Ref.MajorCount) - axis.Ref.Maximum > Math.Max(increment * 0.000000001, AppGlobals.Epsilon12) Then
					axis.Ref.MajorCount = axis.Ref.MajorCount - 1
					ReDim Preserve axis.Ref.RefValue(axis.Ref.MajorCount)
					ReDim Preserve axis.Ref.RefLab(axis.Ref.MajorCount)
				End If
			End If

			If axis.Ref.DecimalsIn = 0 Then
				' *** ESTABLISH THE AUTOMATICALLY CALCULATED DECIMAL PRECISION
				axis.Ref.Decimals = PlotHelpers2.ComputeDecimals(3, axis.Ref.MajorCount, axis.Ref.RefValue)
			Else
				' *** USE THE USER SPECIFIED decimalsIn TO CONTROL THE label decimal precision
				axis.Ref.Decimals = axis.Ref.DecimalsIn - 1
			End If
			fmt = PlotMath.BuildDigitPattern(axis.Ref.Decimals, 20, True)
			' *** DETERMINE LABELS FOR EACH REF TIC VALUE BASED ON decimal PRECISION
			For idx = 1 To axis.Ref.MajorCount
				axis.Ref.RefLab(idx) = Format(axis.Ref.RefValue(idx), fmt)
			Next idx
		End If
	End Sub
	Public Sub LayoutAxisLabels(ByRef axis As Charting2.AxisParmsType, ByRef histo As HistoParmsType, ByVal fmt As String, ByRef gr As System.Drawing.Graphics)
		' *** CALCULATES LABEL WIDTHS AND HEIGHTS
		Dim labHeight, labWidth As Single
		Dim idx As Integer
		Dim labText As String
		Dim expo, savedMidSkip, savedMajorType As Integer
		Dim maxExpWidth As Single
		Dim logBase As Double
		Dim savedFontSize As Single
		Dim baseValue As Double

		Select Case axis.Scale
			Case 1
				' *** AXIS ISLINEAR  ***
				If axis.Ref.Type = 0 Then
					' *** AUTO SCALE ***
					fmt = PlotMath.BuildNumberFormat(axis.Ref.Maximum - axis.Ref.Minimum, axis.Ref.DecimalsIn, -1)
					Select Case axis.Ref.MajorType
						Case 0
							Select Case histo.LikertScale
								Case 1
									' Likert data is forced onto midpoint ticks with automatic
									' skipping. Both settings are restored afterwards because axis
									' and histo are passed ByRef and keep any change.
									savedMajorType = axis.Ref.MajorType
									savedMidSkip = histo.BinMidSkipType
									axis.Ref.MajorType = 5
									histo.BinMidSkipType = 0
									ComputeAxisTicks(axis, histo, fmt)
									axis.Ref.MajorType = savedMajorType
									histo.BinMidSkipType = savedMidSkip
								Case 0
									PlotHelpers2.SetupLinearAxis(axis, fmt)
							End Select
						Case 4, 5
							ComputeAxisTicks(axis, histo, fmt)
						Case 1
							' *** REF TICS ARE INDIVIDUAL VALUES ***
							PlotHelpers2.SetupRefPointAxis(axis, fmt)
						Case 2
							' *** LABELS ARE APPROPREATE INCREMENT ***
							PlotHelpers2.SetupStepAxis(axis, fmt)
						Case 3
							PlotHelpers2.SetupDataAxis(axis, fmt)
					End Select

					' *** DETERIMIN HOW MANY MINOR AXIS TICS
					Select Case axis.Ref.MinorType
						Case 0
							' Fewer major ticks get more minor ticks between them. Nine or more
							' get one.
							Select Case axis.Ref.MajorCount
								Case 2
									axis.Ref.MinorCount = 9
								Case 3
									axis.Ref.MinorCount = 5
								Case 4
									axis.Ref.MinorCount = 4
								Case 5
									axis.Ref.MinorCount = 4
								Case 6
									axis.Ref.MinorCount = 4
								Case 7
									axis.Ref.MinorCount = 4
								Case 8
									axis.Ref.MinorCount = 2
								Case Else
									axis.Ref.MinorCount = 1
							End Select
					End Select

					' *** DETERMINE THE LABELS WIDTH
					axis.Ref.LabHeight = 0
					axis.Ref.LabWidth = 0
					' The widest and tallest labels set the space reserved for the axis.
					For idx = 1 To axis.Ref.MajorCount
						axis.Ref.Label.Text = axis.Ref.RefLab(idx)
						' *** DETERMINE HEIGHT AND MAJOR WIDTH
						PlotLayoutHelpers.MeasureTextLine(axis.Ref.Label, labWidth, labHeight, gr)
						If axis.Ref.LabWidth < labWidth Then
							axis.Ref.LabWidth = labWidth
						End If
						If axis.Ref.LabHeight < labHeight Then
							axis.Ref.LabHeight = labHeight
						End If
					Next idx
				End If

				Select Case axis.Ref.MinorType
					Case 0, 1
						PlotHelpers2.ComputeMinorTicks(axis)
					Case 3
						PlotHelpers2.ComputeMinorTicksFromList(axis)
				End Select
			Case 2
				' *** AXIS IS LOG BASE N ***
				maxExpWidth = 0
				If axis.Ref.Type = 0 Then
					' *** AUTO SCALE ***
					axis.Ref.MajorCount = CInt(axis.Ref.Maximum - axis.Ref.Minimum + 1)
					axis.Ref.NumRefs = axis.Ref.MajorCount
					ReDim axis.Ref.RefLab(axis.Ref.MajorCount)
					ReDim axis.Ref.RefValue(axis.Ref.MajorCount)
					' *** SAVE THE BASE OF THE LOG
					logBase = axis.LogBaseId + 2
					For idx = 1 To axis.Ref.MajorCount
						If idx = axis.Ref.MajorCount Then
							expo = CInt(axis.Ref.Maximum)
						Else
							' Counting back from Maximum makes the first tick Maximum - MajorCount
							' + 1, which is Minimum for whole exponents.
							expo = CInt(axis.Ref.Maximum - (axis.Ref.MajorCount - idx))
						End If
						axis.Ref.RefValue(idx) = expo
						If axis.LogFormat = 0 Then
							' *** CONSTRUCT gmaj NATURAL FORMAT ***
							If expo < 300 Then
								labText = Trim(Str(logBase ^ expo))
							Else
								labText = StringTable5.GetResourceId(321859)
							End If
						Else
							' *** LOG FORMAT (LOG BASE N FORMAT)
							axis.Ref.Label.Text = expo.ToString
							' *** SAVE THE MAJOR FONTSIZE FOR FURTHER REDUCTION PROCESSES
							savedFontSize = axis.Ref.Label.Font.Size
							' *** MAKE THE LABEL FONT SIZE HALF OF MAJOR FONT SIZE
							axis.Ref.Label.Font.Size = CInt(axis.Ref.Label.Font.Size * 0.5)
							PlotLayoutHelpers.MeasureTextLine(axis.Ref.Label, labWidth, labHeight, gr)
							axis.Ref.Label.Font.Size = CInt(savedFontSize)
							If maxExpWidth < labWidth Then
								maxExpWidth = labWidth
							End If
							labText = logBase.ToString & StringTable5.GetResourceId(319940) & expo.ToString
						End If
						axis.Ref.RefLab(idx) = labText
					Next idx
				End If

				' *** DETERMINE THE LABELS WIDTH
				axis.Ref.LabHeight = 0
				axis.Ref.LabWidth = 0
				If axis.LogFormat = 0 Then
					For idx = 1 To axis.Ref.MajorCount
						axis.Ref.Label.Text = axis.Ref.RefLab(idx)
						' *** DETERMINE HEIGHT AND MAJOR WIDTH
						PlotLayoutHelpers.MeasureTextLine(axis.Ref.Label, labWidth, labHeight, gr)
						If axis.Ref.LabWidth < labWidth Then
							axis.Ref.LabWidth = labWidth
						End If
						If axis.Ref.LabHeight < labHeight Then
							axis.Ref.LabHeight = labHeight
						End If
					Next idx
				Else
					' *** ENSURE LABEL WIDTH LARGE ENOUGH
					baseValue = axis.LogBaseId + 2
					axis.Ref.Label.Text = baseValue.ToString
					PlotLayoutHelpers.MeasureTextLine(axis.Ref.Label, labWidth, labHeight, gr)
					' The reserved width is the base text plus the widest exponent measured above.
					axis.Ref.LabWidth = labWidth + maxExpWidth
					axis.Ref.LabHeight = labHeight
				End If
				PlotHelpers2.ComputeLogMinorTicks(axis)
		End Select
	End Sub
	Public Sub DrawGroupMeans(ByVal lineFill As LineFillType, ByVal histo As HistoParmsType, ByVal meta As Charting2.MetaType, ByRef gr As System.Drawing.Graphics)
		Dim symbols As Charting2.SymbolGroupsStructure

		If histo.N < 1 Then
			Exit Sub
		End If

		' *** THIS IS A VERTICAL HISTOGRAM ***
		histo.VertHort = 1
		histo.TopEdge = meta.AxisTop
		histo.BottomEdge = meta.AxisBottom
		histo.LeftEdge = meta.AxisLeft
		histo.RightEdge = meta.AxisRight
		Dim scale As Double
		Dim startGroup As Integer
		Dim axisSpan As Double = Math.Abs(histo.RightEdge - histo.LeftEdge)
		Dim xPos As Integer
		Dim range As Double = Math.Abs(meta.XMax - meta.XMin)
		' A zero data range would divide by zero; 1 keeps the scale finite.
		If range = 0 Then
			range = 1
		End If
		If range > 0 Then
			scale = axisSpan / range
		Else
			scale = 0
		End If
		' The mean lines extend half the line width beyond the top and bottom axis edges.
		Dim bottomY As Integer = CInt(histo.BottomEdge + histo.Histo.Line.Group(0).Style.Width / 2)
		Dim topY As Integer = CInt(histo.TopEdge - histo.Histo.Line.Group(0).Style.Width / 2)
		startGroup = 1
		' With no active groups, only group 0 is drawn. Otherwise groups 1 through NumGroupsActive
		' are drawn.
		If histo.NumGroupsActive = 0 Then
			startGroup = 0
		End If
		Dim grp As Integer
		For grp = startGroup To histo.NumGroupsActive
			' Groups whose mean is the unset value get no line.
			If histo.Means(grp) <> AppGlobals.MinDoubleLimit Then
				' Example: LeftEdge 100, XMin 0, XMax 10, span 500 gives scale 50. A mean of 4
				' lands at x 300.
				xPos = CInt(histo.LeftEdge + (histo.Means(grp) - meta.XMin) * scale)
				PlotHelpers2.DrawLineSegment(16, xPos, bottomY, xPos, topY, lineFill.Line, symbols, gr)
			End If
		Next grp
	End Sub
    Public Function SerializeHistoParams(ByRef parms As HistoParmsType) As String
        Dim sep As String = StringTable5.GetResourceId(322388)
        Dim result As String
        ' The field order is the record layout, so a reader must split the fields in this same
        ' order.
        result = parms.Version.ToString
        result = result & sep & parms.Active.ToString
        result = result & sep & parms.BinBndSkipCount.ToString
        result = result & sep & parms.BinBndSkipType.ToString
        result = result & sep & parms.BinCountIn.ToString
        result = result & sep & parms.BinIntMinStr
        result = result & sep & parms.BinMidSkipCount.ToString
        result = result & sep & parms.BinMidSkipType.ToString
        result = result & sep & parms.BinNumMaxStr
        result = result & sep & parms.BinNumMinStr
        result = result & sep & parms.BinType.ToString
        result = result & sep & parms.BinUnitIn.ToString
        result = result & sep & parms.BinUnitType.ToString
        result = result & sep & parms.CumulativeScale.ToString
        result = result & sep & parms.Faces.ToString
        result = result & sep & parms.FillColorSource.ToString
        result = result & sep & BuildLineFillString(parms.Histo)
        result = result & sep & parms.LineColorSource.ToString
        result = result & sep & parms.HistoScale.ToString
        result = result & sep & parms.HistoType.ToString
        result = result & sep & parms.InteriorLines.ToString
        result = result & sep & parms.MaxUniques.ToString
        result = result & sep & parms.VertHort.ToString
        Return result
    End Function
	
	Public Sub ParseBinLimits(ByRef parms As HistoParmsType)
		
		' *** SAVE THE STRING IN A DOUBLE
        parms.BinIntMin = AppGlobals.MinDoubleLimit ' *** INITIALIZE TO NON CHOICE VALUE
        parms.BinNumMin = AppGlobals.MinDoubleLimit ' *** INIT TO NONE SELECTED ... SAVE IN CASE OF NONE SPECIFIED ***
        parms.BinNumMax = AppGlobals.MinDoubleLimit ' *** INIT TO NONE SELECTED ... SAVE IN CASE OF NONE SPECIFIED ***

        ' Only the strings for the current BinType are read. Text that is not numeric leaves the
        ' limit unset.
        Select Case parms.BinType
            Case 2
                If IsNumeric(parms.BinIntMinStr) Then
                    parms.BinIntMin = CDbl(parms.BinIntMinStr)
                End If
            Case 1
                If IsNumeric(parms.BinNumMinStr) Then
                    parms.BinNumMin = CDbl(parms.BinNumMinStr)
                End If
                If IsNumeric(parms.BinNumMaxStr) Then
                    parms.BinNumMax = CDbl(parms.BinNumMaxStr)
                End If
        End Select
    End Sub
	
    Public Sub ConfigureAxis(ByVal whichAxis As Integer, ByRef axis As Charting2.AxisParmsType)
        axis.WhichAxis = whichAxis
		axis.Ref.MajorCount = axis.Ref.MajorCountIn
		axis.Ref.MinorCount = axis.Ref.MinorCountIn
		' Scale 0 gets reference type 1; every other scale gets 0, the automatic type.
		If axis.Scale = 0 Then
			axis.Ref.Type = 1
		Else
			axis.Ref.Type = 0
		End If
		
		axis.Ref.MaxPlot = PlotHelpers.ParseDoubleOrSentinel(axis.Ref.MaxHold)
		axis.Ref.MaxLine = PlotHelpers2.ParseNumberOrInfinity(axis.Ref.MaxLineStr)
		' *** SAVE THE TEXT FROM THE MIN PLOT DIALOGUE BOX ***
		axis.Ref.MinPlot = PlotHelpers.ParseDoubleOrSentinel(axis.Ref.MinHold)
		axis.Ref.MinLine = PlotHelpers2.ParseNumberOrInfinity(axis.Ref.MinLineStr)
		' *** CONVERT THE DTA REFERENCE POINT, STRING FORM FOR ENTRY ***
		' *** IN A FILE, TO A NUMERIC FORM, e_maxrefpt, FOR USE ***
		' *** IN CALCULATION IN A DOUBLE NUMBER FORM. ***
		Select Case axis.Ref.MajorType
			Case Charting2.eLABELPOS.mSPECIFIC, Charting2.eLABELPOS.mDATUMSPECIFIC
				axis.Ref.MaxRefPt = PlotHelpers.ParseDoubleOrSentinel(axis.Ref.MaxRefPtStr)
				axis.Ref.MinRefPt = PlotHelpers.ParseDoubleOrSentinel(axis.Ref.MinRefPtStr)
			Case Charting2.eLABELPOS.mENDS, Charting2.eLABELPOS.mSHORT
				axis.Ref.MaxRefPt = PlotHelpers.ParseDoubleOrSentinel(axis.Ref.MaxRefPtStr)
				axis.Ref.MinRefPt = PlotHelpers.ParseDoubleOrSentinel(axis.Ref.MinRefPtStr)
			Case Else
				axis.Ref.MaxRefPt = AppGlobals.MinDoubleLimit
				axis.Ref.MinRefPt = AppGlobals.MinDoubleLimit
		End Select
	End Sub
End Module
End Namespace
