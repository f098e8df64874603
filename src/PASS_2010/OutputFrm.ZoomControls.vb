' Drives the zoom and view layout around textControl1: panel toggles for the preview, tree, button
' panels and ruler; the zoom plus and minus buttons with press-and-hold repeat; the zoom combo and
' slider; fit modes; and page layout versus continuous view. The zoom paths shown all end in
' UpdateZoomControls, which clamps the percent to 10–400, sets textControl1.ZoomFactor and writes
' the slider and combo back from it. The slider runs from 100 to 1900 on two scales: 10 ticks per
' percent up to 1000 (100%), and 3 ticks per percent above that. SetPageFitState records the fit
' mode and, when asked, RecalculateZoom turns that mode into a percent taken from the combo text
' or from the control's size. Hold-to-repeat depends on TimeFlag, StopWatch, LastTime and
' NumMilliSecs, which are shared by the MouseDown, MouseUp and loop methods.
Imports Charting
Imports Controls

Namespace PASS_2010
Partial Public NotInheritable Class OutputFrm
    Inherits System.Windows.Forms.Form

#Region "AddZoomControls"

#Region "Page Fit Properties"

    'Added this to avoid repeat calls to the Zoom control just for Ctrl + Mouse Scroll Zoom

#End Region

    ''' <summary>
    ''' With v True, PrimaryPanel is shown, NavPanel is hidden and _layoutSuspended is set; the menu
    ''' text switches between two resource strings, and that text, with the resource 101998
    ''' substring removed, becomes Button's tooltip.
    ''' </summary>
    Private Sub SetPreviewVisible(ByVal v As Boolean)
        NavPanel.Visible = Not v
        _layoutSuspended = v
        PrimaryPanel.Visible = v

        If v Then
            FileMenuItem.Text = StringTable5.GetResourceId(96525)
            ' The panel passes through a local typed as Panel for the helper and is cast back to
            ' PanelNC when it is stored.
            Dim PreviewPanel As Panel = PrimaryPanel
            ScreenLayoutHelper.ApplyPanelBackground(PreviewPanel)
            PrimaryPanel = CType(PreviewPanel, PanelNC)
        Else
            FileMenuItem.Text = StringTable5.GetResourceId(101971)
        End If

        ' Tooltip and button pass through locals of the helper's parameter types, and Button is
        ' cast back to ButtonNC afterwards.
        Dim Tip As ToolTip = toolTip
        Dim TipButton As Control = Button
        ToolTipStyler.SetTipTextSafely(Tip, TipButton, Replace(FileMenuItem.Text, StringTable5.GetResourceId(101998), ""))
        Button = CType(TipButton, ButtonNC)
        toolTip = Tip
    End Sub

    ''' <summary>
    ''' _isZoomChanging holds whether the tree panel is shown, and the toggle sets the opposite
    ''' state.
    ''' </summary>
    Private Sub ToggleTreeView()
        If _isZoomChanging Then
            SetTreeViewVisible(False)
        Else
            SetTreeViewVisible(True)
        End If
    End Sub

    ''' <summary>
    ''' With v True, the tree panel is expanded and initialised, TenthButton and the logo are
    ''' hidden, and ButtonPanel narrows to a scaled width of 10; with v False it widens to 31.
    ''' </summary>
    Private Sub SetTreeViewVisible(ByVal v As Boolean)
        _isZoomChanging = v
        MainSplitContainer.Panel1Collapsed = Not v
        TenthButton.Visible = Not v 'leave the button visible only when NOT in this panel
        LogoPictureBox.Visible = Not v

        If v Then
            ButtonPanel.Width = ScreenLayoutHelper.ScaleX(10)
            TreeView_Init()
            ThirdMenuItem.Text = StringTable5.GetResourceId(96587)
        Else
            ButtonPanel.Width = ScreenLayoutHelper.ScaleX(31)
            ThirdMenuItem.Text = StringTable5.GetResourceId(102001)
        End If

        ' Run after the layout change, so the fit modes are re-derived from textControl1's current
        ' size.
        RecalculateZoom()
    End Sub

    ''' <summary>
    ''' _buttonsShown holds whether the top, bottom and secondary panels are visible.
    ''' </summary>
    Private Sub ToggleButtons()
        If _buttonsShown Then
            SetButtonsVisible(False)
        Else
            SetButtonsVisible(True)
        End If
    End Sub

    Private Sub SetButtonsVisible(ByVal v As Boolean)
        TopPanel.Visible = v
        BottomPanel.Visible = v
        SecondaryPanel.Visible = v
        _buttonsShown = v

        If v Then
            MenuViewStatusBar.Text = StringTable5.GetResourceId(96669)
        Else
            MenuViewStatusBar.Text = StringTable5.GetResourceId(102044)
        End If
    End Sub

    ''' <summary>
    ''' _isSearching holds whether TextRuler is visible, and the toggle flips it through
    ''' SetStatusBarVisible.
    ''' </summary>
    Private Sub ToggleStatusBar()
        If _isSearching Then
            SetStatusBarVisible(False)
        Else
            SetStatusBarVisible(True)
        End If
    End Sub

    Private Sub SetStatusBarVisible(ByVal v As Boolean)
        TextRuler.Visible = v
        _isSearching = v

        If v Then
            MenuViewHorizontalRuler.Text = StringTable5.GetResourceId(96753)
        Else
            MenuViewHorizontalRuler.Text = StringTable5.GetResourceId(102077)
        End If
    End Sub


#Region "Zoom Buttons"

    ''' <summary>
    ''' The button images show gold on hover, white on leave, red while pressed and gold again on
    ''' release.
    ''' </summary>
    Private Sub ZoomPlusEnter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SecondNcButton.BackgroundImage = ScreenLayoutHelper.ResizeImage(ImageResources.Zoom_Plus_Gold, 1.0, True)
    End Sub

    Private Sub ZoomPlusLeave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SecondNcButton.BackgroundImage = ScreenLayoutHelper.ResizeImage(ImageResources.Zoom_Plus_White, 1.0, True)
    End Sub

    ''' <summary>
    ''' Stopping the watch and clearing TimeFlag ends the repeat loop in ZoomPlusMouseDown on its
    ''' next pass.
    ''' </summary>
    Private Sub ZoomPlusMouseUp(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SecondNcButton.BackgroundImage = ScreenLayoutHelper.ResizeImage(ImageResources.Zoom_Plus_Gold, 1.0, True)
        StopWatch.Stop()
        TimeFlag = False
    End Sub

    ''' <summary>
    ''' The first step on a press is a full 10%: +100 ticks up to 900, +30 ticks above 1000, and
    ''' 1900 (400%) at the top.
    ''' </summary>
    Private Sub ZoomPlusMouseDown(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TimeFlag = True

        SecondNcButton.BackgroundImage = ScreenLayoutHelper.ResizeImage(ImageResources.Zoom_Plus_Red, 1.0, True)

        If zoomTrackBar.Value <= 900 Then
            zoomTrackBar.Value = zoomTrackBar.Value + 100
        ElseIf zoomTrackBar.Value <= 1000 Then
            ' This step crosses the change of scale and reduces to 1000 + 3 × (10 − (1000 −
            ' value)/10): for example, 950 gives 1015 (105%) and 1000 gives 1030 (110%).
            zoomTrackBar.Value = ((zoomTrackBar.Value + 1000) - zoomTrackBar.Value) + (10 - (1000 - zoomTrackBar.Value) / 10) * 3
        ElseIf zoomTrackBar.Value <= 1870 Then
            zoomTrackBar.Value = zoomTrackBar.Value + 30
        Else
            zoomTrackBar.Value = 1900
        End If

        Dim dZoomValue As Integer

        If zoomTrackBar.Value <= 1000 Then
            dZoomValue = zoomTrackBar.Value / 10
        Else
            dZoomValue = 100 + (zoomTrackBar.Value - 1000) / 3
        End If

        ' Rounds down to a whole 10%: 1015 gives 105, which floors to 100, so UpdateZoomControls
        ' rewrites the slider to 1000.
        dZoomValue = 10 * Math.Floor(dZoomValue / 10)

        ' Normal is set without recalculating, because RecalculateZoom would read the combo's old
        ' text and apply it over the new value.
        SetPageFitState(_PageFit.Normal, False)
        UpdateZoomControls(dZoomValue)
        ' The timing is reset so that RunZoomPlusLoop starts repeating only after the button has
        ' been held for 600 ms.
        NumMilliSecs = 0L
        LastTime = 0L
        StopWatch.Reset()
        StopWatch.Start()
        ' The handler does not return until the button is released. DoEvents lets MouseUp (or the
        ' button's loss of the mouse, as when its window closes) run and clear TimeFlag, and each
        ' pass may add a repeat step.
        Do Until Not TimeFlag
            System.Windows.Forms.Application.DoEvents()
            Call RunZoomPlusLoop()
        Loop

    End Sub


    Private Sub ZoomMinusEnter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        FirstNcButton.BackgroundImage = ScreenLayoutHelper.ResizeImage(ImageResources.Zoom_Minus_Gold, 1.0, True)
    End Sub

    Private Sub ZoomMinusLeave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        FirstNcButton.BackgroundImage = ScreenLayoutHelper.ResizeImage(ImageResources.Zoom_Minus_White, 1.0, True)
    End Sub

    Private Sub ZoomMinusMouseUp(ByVal sender As System.Object, ByVal e As System.EventArgs)
        FirstNcButton.BackgroundImage = ScreenLayoutHelper.ResizeImage(ImageResources.Zoom_Minus_Gold, 1.0, True)
        StopWatch.Stop()
        TimeFlag = False
    End Sub

    ''' <summary>
    ''' The first step on a press is a full 10%: −30 ticks from 1030 up, −100 ticks between 200 and
    ''' 1000, and 100 (10%) at the bottom.
    ''' </summary>
    Private Sub ZoomMinusMouseDown(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TimeFlag = True
        FirstNcButton.BackgroundImage = ScreenLayoutHelper.ResizeImage(ImageResources.Zoom_Minus_Red, 1.0, True)

        If zoomTrackBar.Value >= 1030 Then
            zoomTrackBar.Value = zoomTrackBar.Value - 30
        ElseIf zoomTrackBar.Value >= 1000 Then
            ' This reduces to 900 + (value − 1000) × 10/3: 1000 gives 900 (90%), and 1015 gives
            ' 950 (95%).
            zoomTrackBar.Value = zoomTrackBar.Value - (zoomTrackBar.Value - 1000) - (100 - ((zoomTrackBar.Value - 1000) * 10) / 3)
        ElseIf zoomTrackBar.Value >= 200 Then
            zoomTrackBar.Value = zoomTrackBar.Value - 100
        Else
            zoomTrackBar.Value = 100
        End If

        Dim dZoomValue As Integer

        If zoomTrackBar.Value <= 1000 Then
            dZoomValue = zoomTrackBar.Value / 10
        Else
            dZoomValue = 100 + (zoomTrackBar.Value - 1000) / 3
        End If

        ' Rounds up to a whole 10%, so 95 becomes 100; with the floor on the plus side, the first
        ' step of either button lands on a multiple of 10.
        dZoomValue = 10 * Math.Ceiling(dZoomValue / 10)

        SetPageFitState(_PageFit.Normal, False)
        UpdateZoomControls(dZoomValue)
        NumMilliSecs = 0L
        LastTime = 0L
        StopWatch.Reset()
        StopWatch.Start()
        Do Until Not TimeFlag
            System.Windows.Forms.Application.DoEvents()
            Call RunZoomMinusLoop()
        Loop

    End Sub


    ''' <summary>
    ''' Enter switches to Normal and applies the typed combo text through RecalculateZoom.
    ''' </summary>
    Private Sub ZoomComboKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Const kEnter As Char = Chr(13)

        Select Case e.KeyChar

            Case kEnter
                SetPageFitState(_PageFit.Normal, True)

        End Select

    End Sub

    ''' <summary>
    ''' Runs on a focus change, and the combo text is applied only while the combo holds focus.
    ''' </summary>
    Private Sub ZoomComboFocusChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        'change the zoom to the current combobox value
        If ComboBox.Focused Then
            SetPageFitState(_PageFit.Normal, True)
        End If
    End Sub

    ''' <summary>
    ''' The slider position is converted with the same two-scale rule, so 1450 gives 250; Normal is
    ''' set without recalculating so the combo's stale text is not read back.
    ''' </summary>
    Private Sub ZoomSpinLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim ZoomInt As Integer
        If zoomTrackBar.Focused Then

            If zoomTrackBar.Value <= 1000 Then
                ZoomInt = zoomTrackBar.Value / 10
            Else
                ZoomInt = 100 + (zoomTrackBar.Value - 1000) / 3
            End If

            Select Case PageFit
                Case _PageFit.Normal
                Case Else
                    SetPageFitState(_PageFit.Normal, False)
            End Select

            UpdateZoomControls(ZoomInt)


        End If
    End Sub

    ''' <summary>
    ''' _ctrlDown records Ctrl pressed while textControl1 receives keys, and TextControlResized
    ''' requires it.
    ''' </summary>
    Private Sub ControlKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles textControl1.KeyDown
        Select Case e.KeyCode
            Case Keys.ControlKey
                _ctrlDown = True
            Case Else
                'do nothing
        End Select
    End Sub

    Private Sub ControlKeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles textControl1.KeyUp
        Select Case e.KeyCode
            Case Keys.ControlKey
                _ctrlDown = False
            Case Else
                'do nothing
        End Select
    End Sub

    Private Sub TextControlResized(ByVal sender As Object, ByVal e As System.EventArgs) Handles textControl1.Zoomed

        ' Only zooms made by textControl1 while Ctrl is held are mirrored into the controls; other
        ' zoom paths update them themselves. Ctrl released outside textControl1 (Ctrl held over a
        ' click on the tree) leaves _ctrlDown set, so Ctrl is read as it stands too.
        If _ctrlDown = True AndAlso (Control.ModifierKeys And Keys.Control) = Keys.Control Then

            ' A Ctrl zoom leaves any fit mode, without recalculating, so the fit does not override
            ' the user's zoom.
            If Not PageFit = _PageFit.Normal Then
                SetPageFitState(_PageFit.Normal, False)
            End If

            Me.UpdateZoomControls(Me.textControl1.ZoomFactor)

        Else
            'do nothing Zoom occured through other means
        End If


    End Sub

    ''' <summary>
    ''' Called on every pass of the MouseDown loop; it steps only after 600 ms of holding and more
    ''' than 20 ms since the last step, keeps stepping while both still hold, and stops at 1900.
    ''' </summary>
    Private Sub RunZoomPlusLoop()

        Dim ZoomIncr As Boolean = False
        If TimeFlag Then
            If zoomTrackBar.Value < 1900 Then
                If StopWatch.ElapsedMilliseconds >= 600L Then
                    NumMilliSecs = StopWatch.ElapsedMilliseconds - LastTime
                    If NumMilliSecs > 20L Then
                        LastTime = StopWatch.ElapsedMilliseconds
                        ZoomIncr = True
                    End If
                End If
            End If
        End If

        ' A 10-tick step is 1% below 1000 and 3% above it: there 10 ticks are 3.33%, rounded to a
        ' whole percent before UpdateZoomControls re-derives the slider. For example, 1009 (103%)
        ' + 10 = 1019 gives 106%, which is written back as 1018.
        Do While ZoomIncr
            If zoomTrackBar.Value <= 1890 Then
                zoomTrackBar.Value = zoomTrackBar.Value + 10
            Else
                zoomTrackBar.Value = 1900
            End If

            Dim dZoomValue As Integer

            If zoomTrackBar.Value <= 1000 Then
                dZoomValue = zoomTrackBar.Value / 10
            Else
                dZoomValue = 100 + (zoomTrackBar.Value - 1000) / 3
            End If

            UpdateZoomControls(dZoomValue)
            ZoomIncr = False

            If TimeFlag Then
                If zoomTrackBar.Value < 1900 Then
                    If StopWatch.ElapsedMilliseconds >= 600L Then
                        NumMilliSecs = StopWatch.ElapsedMilliseconds - LastTime
                        If NumMilliSecs > 20L Then
                            LastTime = StopWatch.ElapsedMilliseconds
                            ZoomIncr = True
                        End If
                    End If
                End If
            End If
        Loop

    End Sub

    ''' <summary>
    ''' Mirrors RunZoomPlusLoop downward in steps of 10 ticks, stopping at 100: for example, 1003
    ''' (101%) − 10 = 993, which gives 99% and is written back as 990.
    ''' </summary>
    Private Sub RunZoomMinusLoop()

        Dim ZoomIncr As Boolean = False
        If TimeFlag Then
            If zoomTrackBar.Value < 1900 Then
                If StopWatch.ElapsedMilliseconds >= 600L Then
                    NumMilliSecs = StopWatch.ElapsedMilliseconds - LastTime
                    If NumMilliSecs > 20L Then
                        LastTime = StopWatch.ElapsedMilliseconds
                        ZoomIncr = True
                    End If
                End If
            End If
        End If

        Do While ZoomIncr
            If zoomTrackBar.Value >= 110 Then
                zoomTrackBar.Value = zoomTrackBar.Value - 10
            Else
                zoomTrackBar.Value = 100
            End If

            Dim dZoomValue As Integer

            If zoomTrackBar.Value <= 1000 Then
                dZoomValue = zoomTrackBar.Value / 10
            Else
                dZoomValue = 100 + (zoomTrackBar.Value - 1000) / 3
            End If

            UpdateZoomControls(dZoomValue)
            ' DoEvents lets MouseUp clear TimeFlag in the middle of the loop, which ends it after
            ' the current step.
            Application.DoEvents()
            ZoomIncr = False

            If TimeFlag Then
                If zoomTrackBar.Value > 100 Then
                    If StopWatch.ElapsedMilliseconds >= 600L Then
                        NumMilliSecs = StopWatch.ElapsedMilliseconds - LastTime
                        If NumMilliSecs > 20L Then
                            LastTime = StopWatch.ElapsedMilliseconds
                            ZoomIncr = True
                        End If
                    End If
                End If
            End If
        Loop

    End Sub

    Private Sub RecalculateZoom()

        'used to update the zoom value to something appropriate.
        'Normal uses the value typed in the zoom box, Fit to Width uses width/WidthDivide
        'and Fit to Window the smaller of height/HeightDivide and width/WidthDivide.
        Dim ZoomValue As Integer
        Dim ZoomText As String

        Select Case PageFit
            Case _PageFit.Normal
                ZoomText = ComboBox.Text.Trim()
                ' Strips the same suffix that UpdateZoomControls appends, so the combo's own text
                ' reads back as a number; text that is not numeric falls back to 100.
                If Strings.Right(ZoomText, 1) = StringTable5.GetResourceId(48075) Then
                    ZoomText = Strings.Left(ZoomText, ZoomText.Length - 1)
                    ZoomText = ZoomText.Trim()
                End If
                If IsNumeric(ZoomText) Then
                    ZoomValue = CInt(ZoomText)
                Else
                    ZoomValue = 100
                End If
            Case _PageFit.FitToWidth
                ' The division result is rounded to Integer on assignment: for example, a width of
                ' 816 with WidthDivide 8 gives 102.
                ZoomValue = Me.textControl1.Width / WidthDivide
            Case _PageFit.FitToWindow
                Dim FitHeight As Integer = Me.textControl1.Height / HeightDivide
                Dim FitWidth As Integer = Me.textControl1.Width / WidthDivide
                ZoomValue = Math.Min(FitHeight, FitWidth)
        End Select

        ' UpdateZoomControls clamps the result, so a fit above 400 shows 400 and one below 10
        ' shows 10.
        UpdateZoomControls(ZoomValue)

    End Sub

#End Region

    ''' <summary>
    ''' Each mode disables one of ButtonOrange, FourteenthButton and FifthButton and enables the
    ''' other two; UpdateZoom False only records the mode and leaves the zoom as it is.
    ''' </summary>
    Public Sub SetPageFitState(ByVal FitType As _PageFit, Optional ByVal UpdateZoom As Boolean = True)
        PageFit = FitType

        Select Case PageFit
            Case _PageFit.Normal
                ButtonOrange.Enabled = False
                FourteenthButton.Enabled = True
                FifthButton.Enabled = True
            Case _PageFit.FitToWidth
                ButtonOrange.Enabled = True
                FourteenthButton.Enabled = False
                FifthButton.Enabled = True

            Case _PageFit.FitToWindow
                ButtonOrange.Enabled = True
                FourteenthButton.Enabled = True
                FifthButton.Enabled = False
        End Select

        If UpdateZoom Then
            'always recalculate the zoom value first in case change is due to screen resize
            RecalculateZoom()
            ' DoEvents lets pending events finish before focus moves, and focus goes to
            ' textControl1 only while ProcNotRunning is set.
            Application.DoEvents()
            'wait for any other event[s] that have started before locking the Focus on this.
            If ProcNotRunning Then textControl1.Focus()

        End If
    End Sub

    ''' <summary>
    ''' Clamps to 10–400 and maps back to the slider: 250 gives 1000 + 150 × 3 = 1450, 40 gives 400,
    ''' and 500 is clamped to 400, which gives 1900.
    ''' </summary>
    Public Sub UpdateZoomControls(ByVal zoom As Integer)
        'necessary to ensure the trackbar is also visually updated
        If (zoom > 400) Then
            zoom = 400
        End If
        If (zoom < 10) Then
            zoom = 10
        End If

        Me.textControl1.ZoomFactor = zoom
        ' The slider and combo are written from ZoomFactor as read back from the control, not from
        ' the argument.
        If Me.textControl1.ZoomFactor > 100 Then
            zoomTrackBar.Value = 1000 + (Me.textControl1.ZoomFactor - 100) * 3
        Else
            zoomTrackBar.Value = Me.textControl1.ZoomFactor * 10
        End If

        ComboBox.Text = Me.textControl1.ZoomFactor & StringTable5.GetResourceId(48075)
    End Sub

#End Region

    ''' <summary>
    ''' d is cast to _PageView; values other than PageLayout and Continuous set no controls here.
    ''' </summary>
    Friend Sub SetViewMode(ByVal d As Integer)

        Me.ViewMode = CType(d, _PageView)

        Select Case Me.ViewMode
            Case _PageView.PageLayout
                Me.textControl1.ViewMode = CType(256, TXTextControl.ViewMode)
                ' PageLayout shows FifthButton, the three menu items, the separator and PanelNcB,
                ' enables MinimizeButton and disables CloseButton; Continuous reverses each of
                ' these and indents FilterPanel by 20.
                FifthButton.Visible = True
                ExitMenuItem.Visible = True
                PanelNcB.Visible = True
                MenuItem2.Visible = True
                SecondMenuItem.Visible = True
                MenuSeparator8.Visible = True
                ' GetPageScale receives the view mode together with WidthDivide and HeightDivide,
                ' the divisors RecalculateZoom uses for the fit modes; the zoom itself is not
                ' recalculated here.
                ReportWriter.GetPageScale(Me.ViewMode, Me.WidthDivide, Me.HeightDivide)
                FilterPanel.Padding = New System.Windows.Forms.Padding(0, 0, 0, 0)
                MinimizeButton.Enabled = True
                CloseButton.Enabled = False

            Case _PageView.Continuous

                Me.textControl1.ViewMode = CType(512, TXTextControl.ViewMode)
                FifthButton.Visible = False
                ExitMenuItem.Visible = False
                PanelNcB.Visible = False
                MenuItem2.Visible = False
                SecondMenuItem.Visible = False
                MenuSeparator8.Visible = False
                ReportWriter.GetPageScale(Me.ViewMode, Me.WidthDivide, Me.HeightDivide)
                FilterPanel.Padding = New System.Windows.Forms.Padding(20, 0, 0, 0)
                MinimizeButton.Enabled = False
                CloseButton.Enabled = True

        End Select
        ' The page label shows the page only in page layout, as a scroll or a change shows it.
        VerticalScrollEvents()
        Me.textControl1.Focus()
    End Sub

End Class

End Namespace
