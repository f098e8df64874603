' Sets up histogram binning for one chart group and widens the shared axis range so the bins fit.
' ApplyBinning branches on the histogram's bin type. Type 0 picks bins automatically: either one
' unit-wide bin per whole value, or a search that runs ComputeBins with several bin units and
' keeps the count closest to ComputeBinCount's target. Types 2 and 1 apply user-set bounds. Every
' bound written to the primary axis is copied to the secondary axis, so the primary axis's data
' range must be filled before the call.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.CompilerServices
Namespace Charting
Partial Module HistogramLayout

	''' <summary>
	''' hist is passed ByRef, and automatic mode may replace it entirely with a deep clone of the
	''' chosen trial.
	''' </summary>
	Public Sub ApplyBinning(ByVal groupIndex As Integer, ByRef hist As HistoParmsType, ByRef primaryAxis As Charting2.AxisParmsType, ByRef secondaryAxis As Charting2.AxisParmsType)
		Dim bestHist As HistoParmsType
		Dim checkValue As Double
		Dim hasFraction() As Integer
		Dim divisorMax As Integer
		Dim divisors() As Double
		Dim uniqueIdx As Integer
		Dim divIdx As Integer
		Dim firstIdx As Integer
		Dim halfBin As Double
		Dim likertHits() As Integer
		Dim likertDivMax As Integer
		Dim likertDivisors() As Double
		Dim likertUniqueIdx As Integer
		Dim likertDivIdx As Integer
		Dim likertFirstIdx As Integer
		Dim binEnd As Double
		Dim bestDiff As Integer
		Dim desiredBins As Object
		Dim binUnits() As Double
		Dim unitIdx As Integer
		Dim binDiff As Integer
		Dim trialHist As HistoParmsType
		Dim intBinEnd As Double
		Dim xBinEnd As Double

		Select Case hist.BinType
			Case 0
				hist.LikertScale = 0
				' The whole-value scale is considered only when the number of distinct values is
				' within MaxUniques; otherwise LikertScale stays 0 and the unit search runs.
				If hist.NumUniques <= hist.MaxUniques Then
					hist.BinUnitType = 0
					'Treat actual values as integers
					divisorMax = 1
					ReDim divisors(divisorMax), hasFraction(divisorMax)
					divisors(0) = 0
					divisors(1) = 1
					hasFraction(0) = 0
					hasFraction(1) = 0
					For uniqueIdx = 1 To hist.NumUniques
						For divIdx = 1 To divisorMax
							' With divisor 1, Mod returns the fractional part, so 3.5 gives 0.5
							' and marks hasFraction(1).
							checkValue = hist.U(uniqueIdx) Mod divisors(divIdx)       ' divisors(divIdx) = 1 | 2 ...
							If checkValue <> 0 Then
								hasFraction(divIdx) = 1
							End If
						Next divIdx
					Next uniqueIdx
					checkValue = 0
					' With only divisor 1, checkValue ends at 0.5 when every unique value is
					' whole, and stays 0 otherwise.
					For firstIdx = 1 To divisorMax
						If hasFraction(firstIdx) <> 0 Then
							Exit For
						End If
						checkValue = divisors(firstIdx) / 2
					Next firstIdx
					If hist.NumUniques <= 1 Then
						hist.BinWidth = 1
						hist.NumBins = 1
					Else
						hist.BinWidth = 1
						' One bin per integer slot across the data span, so data 1 to 5 gives 5
						' bins.
						hist.NumBins = CInt((primaryAxis.Ref.DataMax - primaryAxis.Ref.DataMin + 1) / hist.BinWidth)
					End If
					' The whole-value scale needs both a span that fits in MaxUniques bins and no
					' fractional values.
					If hist.NumBins <= hist.MaxUniques And checkValue = 0.5 Then
						hist.LikertScale = 1
					End If
				End If
				If hist.LikertScale = 1 Then
					hist.BinUnitType = 0
					'Treat actual values as integers
					likertDivMax = 1
					ReDim likertDivisors(likertDivMax), likertHits(likertDivMax)
					likertDivisors(0) = 0
					likertDivisors(1) = 1
					likertHits(0) = 0
					likertHits(1) = 0
					' This branch is reached only after the whole-value test passed, so halfBin
					' comes out as 0.5 here.
					For likertUniqueIdx = 1 To hist.NumUniques
						For likertDivIdx = 1 To likertDivMax
							halfBin = hist.U(likertUniqueIdx) Mod likertDivisors(likertDivIdx)       ' likertDivisors(likertDivIdx) = 1 | 2 ...
							If halfBin <> 0 Then
								likertHits(likertDivIdx) = 1
							End If
						Next likertDivIdx
					Next likertUniqueIdx
					halfBin = 0
					For likertFirstIdx = 1 To likertDivMax
						If likertHits(likertFirstIdx) <> 0 Then
							Exit For
						End If
						halfBin = likertDivisors(likertFirstIdx) / 2
					Next likertFirstIdx
					' Padding by half a bin centers each integer in its bin, so data 1 to 5 gives
					' a nice range of 0.5 to 5.5.
					primaryAxis.Ref.DataMinNice = primaryAxis.Ref.DataMin - halfBin
					primaryAxis.Ref.DataMaxNice = primaryAxis.Ref.DataMax + halfBin
					secondaryAxis.Ref.DataMinNice = primaryAxis.Ref.DataMinNice
					secondaryAxis.Ref.DataMaxNice = primaryAxis.Ref.DataMaxNice
					hist.XMin = primaryAxis.Ref.DataMinNice
					hist.XMax = primaryAxis.Ref.DataMaxNice
					If hist.NumUniques <= 1 Then
						hist.BinWidth = 1
						hist.NumBins = 1
					Else
						hist.BinWidth = 1
						hist.NumBins = CInt((primaryAxis.Ref.DataMax - primaryAxis.Ref.DataMin + 1) / hist.BinWidth)
					End If
				Else
					' Tries bin units 1, 2, 4 and 5; index 0 is a placeholder the loop skips.
					desiredBins = ComputeBinCount(groupIndex)
					bestDiff = 10000000
					ReDim binUnits(4)
					binUnits(0) = 0
					binUnits(1) = 1
					binUnits(2) = 2
					binUnits(3) = 4
					binUnits(4) = 5
					For unitIdx = 1 To 4
						' see if we can get this down to desired numbins
						trialHist = AppHelpers.DeepClone(hist)
						trialHist.BinType = 2
						trialHist.BinIntMin = AppGlobals.MinDoubleLimit
						trialHist.XMin = primaryAxis.Ref.DataMinNice
						trialHist.XMax = primaryAxis.Ref.DataMaxNice
						trialHist.BinUnitType = 1
						trialHist.BinUnitIn = binUnits(unitIdx)

						ComputeBins(trialHist)

						' sometimes it's not possible to get the number of bins we want by changing binwidths, so try several bin units
						binDiff = CInt(NewLateBinding.LateGet(Nothing, GetType(System.Math), StringTable5.GetResourceId(314095), New Object() {desiredBins - trialHist.NumBins}, Nothing, Nothing, Nothing))
						' The first trial is kept as a fallback, so bestHist is set even if no
						' trial yields at least one bin.
						If unitIdx = 1 Then
							bestHist = AppHelpers.DeepClone(trialHist)
						End If
						' Strict less-than keeps the earlier, smaller unit on ties.
						If binDiff < bestDiff And trialHist.NumBins >= 1 Then
							bestDiff = binDiff
							bestHist = AppHelpers.DeepClone(trialHist)
						End If
					Next unitIdx
					hist = AppHelpers.DeepClone(bestHist)
					' This is the right edge of the last bin. For example, XMin 0, width 2 and 6
					' bins gives 12, which extends both axes when it lies past DataMax.
					binEnd = hist.XMin + hist.BinWidth * hist.NumBins
					If binEnd > primaryAxis.Ref.DataMax Then
						primaryAxis.Ref.DataMaxNice = binEnd
						secondaryAxis.Ref.DataMaxNice = binEnd
						hist.XMax = binEnd
					End If
				End If
			Case 2
				' MinDoubleLimit marks an unset minimum. A user minimum is used only when it does
				' not cut off data.
				If hist.BinIntMin <> AppGlobals.MinDoubleLimit AndAlso hist.BinIntMin <= primaryAxis.Ref.DataMin Then
					primaryAxis.Ref.DataMinNice = hist.BinIntMin
					secondaryAxis.Ref.DataMinNice = hist.BinIntMin
				End If
				hist.XMin = primaryAxis.Ref.DataMinNice
				hist.XMax = primaryAxis.Ref.DataMaxNice
				ComputeBins(hist)
				' With a user minimum, XMax stays at the nice maximum; without one, XMax also
				' moves to the bin end.
				If hist.BinIntMin <> AppGlobals.MinDoubleLimit Then
					intBinEnd = hist.XMin + hist.BinWidth * hist.NumBins
					If intBinEnd > primaryAxis.Ref.DataMax Then
						primaryAxis.Ref.DataMaxNice = intBinEnd
						secondaryAxis.Ref.DataMaxNice = intBinEnd
					End If
				Else
					xBinEnd = hist.XMin + hist.BinWidth * hist.NumBins
					If xBinEnd > primaryAxis.Ref.DataMax Then
						primaryAxis.Ref.DataMaxNice = xBinEnd
						secondaryAxis.Ref.DataMaxNice = xBinEnd
						hist.XMax = xBinEnd
					End If
				End If
			Case 1
				' Same sentinel rule for the user minimum and maximum. Each is applied only when
				' it still contains the data, and ComputeBins is not called in this case.
				If hist.BinNumMin <> AppGlobals.MinDoubleLimit AndAlso hist.BinNumMin <= primaryAxis.Ref.DataMin Then
					primaryAxis.Ref.DataMinNice = hist.BinNumMin
					secondaryAxis.Ref.DataMinNice = hist.BinNumMin
				End If
				If hist.BinNumMax <> AppGlobals.MinDoubleLimit AndAlso hist.BinNumMax >= primaryAxis.Ref.DataMax Then
					primaryAxis.Ref.DataMaxNice = hist.BinNumMax
					secondaryAxis.Ref.DataMaxNice = hist.BinNumMax
				End If
				hist.XMin = primaryAxis.Ref.DataMinNice
				hist.XMax = primaryAxis.Ref.DataMaxNice
		End Select
	End Sub
End Module
End Namespace
