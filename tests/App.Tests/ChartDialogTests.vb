Imports System.Windows.Forms
Imports Charting

Public Class ChartDialogTests

    Public Sub New()
        LicenseChecker.InitializeTables()
        PlotHelpers.InitializeSymbolTables()
        PlotParameterReader.InitializeFills()
        PlotParameterReader.InitializeGradients()
        PlotParameterReader.ApplyDefaultStyles()
        AppGlobals.AnalysisData.ScaleFactorX = 1
        AppGlobals.AnalysisData.ScaleFactorY = 1
        If AppGlobals.KeyList Is Nothing Then ReDim AppGlobals.KeyList(999999)
        If AppGlobals.UnitList Is Nothing Then ReDim AppGlobals.UnitList(999999)
    End Sub

    ' The line-format dialog as the scatter-plot editor opens it (PlotHelpers.EditLineFormat): a
    ' line extension changed in it comes back to the chart's line settings when OK is pressed,
    ' and not when Cancel is pressed.
    <Fact>
    Public Sub LineFormatDialogHandsTheChangeBackOnOkOnly()
        Dim plot As Charting2.ScatterPlotType
        PlotHelpers.ApplyDefaults(plot)
        Dim start As Double = plot.RegLine.LineAddEnds.AddToStart

        EditLineFormatPressing(plot, start + 1, False)
        Assert.Equal(start, plot.RegLine.LineAddEnds.AddToStart)
        EditLineFormatPressing(plot, start + 1, True)
        Assert.Equal(start + 1, plot.RegLine.LineAddEnds.AddToStart)
    End Sub

    ' Opens the dialog through EditLineFormat, sets the start extension once it shows, then
    ' presses OK or Cancel; a dialog still open after that is closed, so the test fails, not hangs.
    Private Sub EditLineFormatPressing(ByRef plot As Charting2.ScatterPlotType, ByVal extension As Double, ByVal ok As Boolean)
        Dim dialog As PASS_2010.LineFormatFrm = MyServices.Forms.GetLineFormatForm()
        AddHandler dialog.Shown, Sub()
                                     dialog.StartSpinBox.Value = CDec(extension)
                                     If ok Then dialog.Btn_OK.PerformClick() Else dialog.Btn_Cancel.PerformClick()
                                     dialog.BeginInvoke(New MethodInvoker(Sub() If dialog.Visible Then dialog.Close()))
                                 End Sub
        PlotHelpers.EditLineFormat("", plot.RegLine.Line, plot.RegLine.LineAddEnds, plot.Symbols, 14)
    End Sub

End Class
