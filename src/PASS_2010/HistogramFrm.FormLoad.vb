' Loads the histogram settings form. It first adjusts the form's controls for the histogram kind
' in HistogramId and sets the picture sizing from the global mode. It then fills _histogram
' according to ChartData.SPL.GraphicsInitType, attaches text, button and rich-text handlers, and
' indexes the split buttons. Finally it scales and places the form, sets the splitter layout on
' first readiness, and starts background work. _histogram must be filled before _splitButtonArray
' is sized, because the array's size comes from _histogram.NumSyms.
Option Strict Off
Option Explicit On

Imports Controls

Namespace PASS_2010
Partial Public NotInheritable Class HistogramFrm
    Inherits System.Windows.Forms.Form

    Private Sub HandleFormLoad(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim SW As New Stopwatch
        Dim Dum1 As String
        Dim Dum2 As String
        Dim QQ As Integer
        SW.Start()

        ChartData.SPL.FormType = _digitLimit

        ' Disposing the page at index 2 removes it from the tab control, so any later page lookups
        ' by index see the shifted order.
        GetTabControlNC34().TabPages.Item(2).Dispose()

        Dim ctl, ctlx, ctly, ctlz, ctlw As Control
        ' Only ids 1 and 100 change the layout; any other id keeps the designer settings.
        Select Case HistogramId
            Case 1
                GetOrangeButton13().Visible = False
                GetCheckBox8().Text = "Continue"
                GetHeading32().LabelText = Charting.StringTable5.GetResourceId(61993)
                GetPanel65().Visible = False
                GetCheckBox47().Visible = False
                GetPanel2().Visible = False
                GetLabel15().Visible = False
                GetComboBox().Visible = False
                Panel42.Top = 103
                GetButton22().Visible = False
                GetButton17().Visible = False
                GetLabel72().Visible = False
                GetComboBox42().Visible = False
                GetLabel63().Visible = False
                GetComboBox3().Visible = False
                GetPanel11().Visible = False
                GetTabPage13().Text = "Summary and Reports"
            Case 100
                GetOrangeButton13().Visible = True
        End Select

        ' Zoom mode leaves the check box unchecked and docks the picture to fill its panel; every
        ' other mode checks the box and undocks the picture.
        Select Case Charting.AppGlobals.PictureSizeMode
            Case PictureBoxSizeMode.Zoom
                GetCheckBox562().Checked = False
                GetPictureBox52().Dock = DockStyle.Fill
            Case Else
                GetCheckBox562().Checked = True
                GetPictureBox52().Dock = DockStyle.None
        End Select

        ' Case 0 always builds the default description. Cases 1 and 2 use the stored
        ' ChartData.InString, unless it is exactly two double-quote characters, in which case
        ' defaults are applied and written back to InString first. Other values leave _histogram
        ' untouched here.
        Select Case ChartData.SPL.GraphicsInitType

            Case 0
                Charting.HistogramLayout.ApplyHistogramDefaults((HistogramId), _histogram)
                Charting.HistogramLayout.PopulateScatterPlot(_histogram.Ex, ChartData)
                GetOrangeButton3().Visible = True
                GetButton68().Text = "Cancel"
            Case 1
                ' The counter is bumped before a new metafile name is drawn; case 2 draws a name
                ' without bumping it.
                Charting.PlotMath.UniqueCounter += 1
                ChartData.SPL.MetaFileName = Charting.PlotMath.NextUniqueName(Charting.StringTable5.GetResourceId(62024))
                Dum1 = ChartData.InString
                If (Dum1 = Chr(34) & Chr(34)) Then
                    Charting.HistogramLayout.ApplyHistogramDefaults((HistogramId), _histogram)
                    ChartData.InString = Charting.HistogramLayout.BuildDescription(_histogram)
                End If
                ' ReadHistogram parses InString into _histogram, so _histogram reflects either the
                ' stored description or the freshly built default.
                Charting.HistogramLayout.ReadHistogram(ChartData.InString, _histogram)
                Charting.HistogramLayout.PopulateScatterPlot(_histogram.Ex, ChartData)
                GetOrangeButton3().Visible = True
                GetButton68().Text = "Cancel"
            Case 2
                ChartData.SPL.MetaFileName = Charting.PlotMath.NextUniqueName(Charting.StringTable5.GetResourceId(62054))
                Dum1 = ChartData.InString
                If (Dum1 = Chr(34) & Chr(34)) Then
                    Charting.HistogramLayout.ApplyHistogramDefaults((HistogramId), _histogram)
                    ChartData.InString = Charting.HistogramLayout.BuildDescription(_histogram)
                End If
                GetOrangeButton3().Visible = False
                ' Unlike cases 0 and 1, this branch fills no scatter plot and hides OrangeButton3.
                Charting.HistogramLayout.ReadHistogram(ChartData.InString, _histogram)
                GetButton68().Text = Charting.StringTable5.GetResourceId(62063)
        End Select

        LoadLocalizedTexts()
        WireUpButtons()
        Charting.RichTextFormatter.AttachHandlers(Me, Charting.RichTextFormatter.ContentKind.Page)

        ' ReDim with upper bound NumSyms gives slots 0 to NumSyms. For example, NumSyms = 5 gives
        ' six slots, so any trailing number above 5 found below raises an out-of-range error.
        ReDim _splitButtonArray(_histogram.NumSyms)

        ' This is a quick trick to set the appropriate index in the arrays of buttons
        If HistogramId = 100 Then
            ' Each SplitButton in the five containers is renamed to the text left in Dum1 after
            ' SplitTrailingNumber. It is then stored at the slot given by the number the split
            ' returns in QQ, so a split yielding 3 puts the button in _splitButtonArray(3). Other
            ' controls are skipped, and a repeated number overwrites the earlier button.
            For Each ctl In GetPanel78().Controls
                Dim X As SplitButton = TryCast(ctl, SplitButton)
                If X Is Nothing Then
                Else
                    Dum1 = ctl.Name
                    Charting.TextUtilities.SplitTrailingNumber(Dum1, Dum2, QQ)
                    ctl.Name = Dum1
                    _splitButtonArray(QQ) = CType(ctl, SplitButton)
                End If
            Next
            For Each ctlx In fraFillColor.Controls
                Dim X As SplitButton = TryCast(ctlx, SplitButton)
                If X Is Nothing Then
                Else
                    Dum1 = ctlx.Name
                    Charting.TextUtilities.SplitTrailingNumber(Dum1, Dum2, QQ)
                    ctlx.Name = Dum1
                    _splitButtonArray(QQ) = CType(ctlx, SplitButton)
                End If
            Next
            For Each ctly In GetPanel21().Controls
                Dim X As SplitButton = TryCast(ctly, SplitButton)
                If X Is Nothing Then
                Else
                    Dum1 = ctly.Name
                    Charting.TextUtilities.SplitTrailingNumber(Dum1, Dum2, QQ)
                    ctly.Name = Dum1
                    _splitButtonArray(QQ) = CType(ctly, SplitButton)
                End If
            Next
            For Each ctlz In GetChartPanel().Controls
                Dim X As SplitButton = TryCast(ctlz, SplitButton)
                If X Is Nothing Then
                Else
                    Dum1 = ctlz.Name
                    Charting.TextUtilities.SplitTrailingNumber(Dum1, Dum2, QQ)
                    ctlz.Name = Dum1
                    _splitButtonArray(QQ) = CType(ctlz, SplitButton)
                End If
            Next
            ' Slot panel buttons are indexed last, so they win any number shared with buttons
            ' found earlier.
            For Each ctlw In GetPanelSlot01().Controls
                Dim X As SplitButton = TryCast(ctlw, SplitButton)
                If X Is Nothing Then
                Else
                    Dum1 = ctlw.Name
                    Charting.TextUtilities.SplitTrailingNumber(Dum1, Dum2, QQ)
                    ctlw.Name = Dum1
                    _splitButtonArray(QQ) = CType(ctlw, SplitButton)
                End If
            Next
        End If

        ' Scaling runs before the controls are set up and the form is placed, so both work on
        ' scaled sizes.
        Charting.ScreenLayoutHelper.ScaleForm(Me)
        SetUpHistogramControls()
        Me.BackColor = Charting.AppGlobals.GridSettings.BackgroundColor
        ' The current SplitContainer42 splitter distance is passed in, so placement depends on the
        ' value set by the designer or by an earlier load.
        Charting.ScreenLayoutHelper.PlaceFormOnScreen(Me, 957, 770, 618, 770, GetSplitContainer42().SplitterDistance, CStr(Charting.ScreenLayoutHelper.ScaleX(404)))
        ' The splitter and scaling setup runs only while _isReady is False, and _isReady is set
        ' True right after. This keeps the rectangle and images from being scaled twice.
        If _isReady = False Then
            ' The last-used distance starts equal to the scaled default of 605.
            _defaultSplitterDistance = Charting.ScreenLayoutHelper.ScaleX(605)
            _lastSplitterDistance = _defaultSplitterDistance
            GetMainSplitter().SplitterDistance = _defaultSplitterDistance

            GetSideSplitter().SplitterDistance = Charting.ScreenLayoutHelper.ScaleX(117)

            GetMainSplitter().IsSplitterFixed = False
            ' Only the side splitter is locked; the main splitter and SplitContainer42 stay
            ' movable.
            GetSideSplitter().IsSplitterFixed = True
            GetSplitContainer42().IsSplitterFixed = False

            If Charting.AppGlobals.AnalysisData.ScalingActive = True Then
                ' Position and size go through ScaleX and ScaleY, and the top gets one extra
                ' pixel.
                GetRectangleShape().Location = New Point(Charting.ScreenLayoutHelper.ScaleX(GetRectangleShape().Left), Charting.ScreenLayoutHelper.ScaleY(GetRectangleShape().Top) + 1)
                GetRectangleShape().Size = New Size(Charting.ScreenLayoutHelper.ScaleX(GetRectangleShape().Width), Charting.ScreenLayoutHelper.ScaleY(GetRectangleShape().Height))
                ' Button32's height is reused as both dimensions for the named buttons resized
                ' below.
                Dim tabcontrolHeight As Integer = GetButton32().Height
                ButtonHelp.Image = Charting.ScreenLayoutHelper.ResizeImage(ButtonHelp.Image, 1, True)
                ButtonPdf.Image = Charting.ScreenLayoutHelper.ResizeImage(ButtonPdf.Image, 1, True)
                ' The spin box is kept two pixels to the right of its label after scaling.
                GetSpinBox53().Left = GetLabel52().Right + 2
                Charting.ScreenLayoutHelper.ResizeNamedButtons(GetSideSplitter().Panel2, Charting.StringTable5.GetResourceId(2779), tabcontrolHeight, tabcontrolHeight)
            End If
        End If

        _isReady = True

        ' Background work starts only after the layout and _isReady are set, and the wait cursor
        ' is then reset to the default.
        StartBackgroundWork()
        SW.Stop()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

End Class
End Namespace
