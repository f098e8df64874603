' Bundles clones of the parameters and point array with the header into one scatter-plot input,
' then renders it with a plot type and a new background worker.
Option Strict Off
Option Explicit On
Imports System
Namespace Charting
Partial Module HistogramLayout
	
	Public Sub BuildScatterPlot(ByRef Parms As Charting2.SpInParmsType, ByRef PArray() As Charting2.PlotArrayType, ByRef Header As String)
		
		Dim PlotType As HistogramType
		Dim ModifiedSIPT As Charting2.ScatterPlotInType
		
		ModifiedSIPT.SPL = AppHelpers.DeepClone(Parms)
		ModifiedSIPT.XYData = AppHelpers.DeepClone(PArray)
		ModifiedSIPT.InString = Header
		
		' PlotType starts at its enum default and goes to ReadHistogram with the header before
		' RenderHistogram uses it.
		ReadHistogram(Header, PlotType)
		
		Dim BackgroundProgress As New System.ComponentModel.BackgroundWorker
		RenderHistogram(ModifiedSIPT, PlotType, BackgroundProgress)
		
	End Sub
End Module
End Namespace
