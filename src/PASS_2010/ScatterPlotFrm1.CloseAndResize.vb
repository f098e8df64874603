' On close, hides the form, saves window layout and series count to settings, flags closing,
' cancels busy background work and deletes the plot metafile when idle; on resize, reapplies the
' stored splitter distance and redraws.
Namespace PASS_2010
Partial Public NotInheritable Class ScatterPlotFrm1
   Inherits System.Windows.Forms.Form

#Region "Dimensions"

#End Region

#Region "Form Events"

   Private Sub ExportAndClose(ByVal d As Object, ByVal e As System.EventArgs) Handles Me.FormClosing

      Me.Hide()
      System.Windows.Forms.Application.DoEvents()

      Dim saveSeriesCount As Integer = Charting.AppGlobals.SeriesCount  '  Record it

      Charting.MyServices.Forms.GetScatterPlotHelpForm().Close()

      ' Restored after the help form closes, so the count written to settings below is the one
      ' recorded beforehand.
      Charting.AppGlobals.SeriesCount = saveSeriesCount

      Charting.ScreenLayoutHelper.SaveWindowState(Me, CStr(GetMainSplitContainer().SplitterDistance))   '  Save

      Charting.ScreenLayoutHelper.WriteIniValue(Charting.ScreenLayoutHelper.SettingsFile.Main, Charting.StringTable5.GetResourceId(67102), Charting.StringTable5.GetResourceId(67169), CStr(Charting.AppGlobals.SeriesCount), True)

      _isClosing = True

      ' Only busy state 1 requests cancellation, and the worker is not awaited here.
      If _busyState = 1 Then
         get_Worker().CancelAsync()    '  Cancel work
      End If

      ' Deletion needs busy state 0, so closing while busy leaves the file in place.
      If Charting.FileUtilities.FileExists(_plotInput.SPL.MetaFileName) <> 0 AndAlso _busyState = 0 Then  '  delete if exists
         Charting.FileUtilities.DeleteFileIfExists(_plotInput.SPL.MetaFileName)
      End If

   End Sub

   Private Sub ResizeSplitter(ByVal d As Object, ByVal e As System.EventArgs) Handles Me.Resize

      ' Starts from the last stored distance, not the splitter's current one.
      Dim splitterDistance As Integer = _lastSplitterDistance
      Dim splitter As SplitContainer = GetMainSplitter()

      Charting.AppHelpers.SetSplitPanelCollapsed(splitterDistance, splitter)

      SetMainSplitter(splitter)

      PicBox_Display()

   End Sub

#End Region
End Class
End Namespace
