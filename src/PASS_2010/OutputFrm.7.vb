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
    ''' The navigation panel and the primary panel are always shown alternately.
    ''' </summary>
    Private Sub SetPreviewVisible(ByVal v As Boolean)
        GetNavPanel().Visible = Not v
        _layoutSuspended = v
        GetPrimaryPanel().Visible = v

        If v Then
            GetFileMenuItem().Text = StringTable5.GetResourceId(96525)
            Dim PreviewPanel As Panel = GetPrimaryPanel()
            ScreenLayoutHelper.ApplyPanelBackground(PreviewPanel)
            SetPrimaryPanel(CType(PreviewPanel, PanelNC))
        Else
            GetFileMenuItem().Text = StringTable5.GetResourceId(101971)
        End If

        Dim Tip As ToolTip = GetToolTip()
        Dim TipButton As Control = GetButton()
        ' The button's tooltip follows the menu text just set, with resource 101998 removed.
        ToolTipStyler.SetTipTextSafely(Tip, TipButton, Replace(GetFileMenuItem().Text, StringTable5.GetResourceId(101998), ""))
        BindNcButtonEvents(CType(TipButton, ButtonNC))
        SetToolTip(Tip)
    End Sub

    Private Sub ToggleTreeView()
        ' ToggleTreeView reads _isZoomChanging because SetTreeViewVisible stores the tree panel
        ' state there.
        If _isZoomChanging Then
            SetTreeViewVisible(False)
        Else
            SetTreeViewVisible(True)
        End If
    End Sub

    Private Sub SetTreeViewVisible(ByVal v As Boolean)
        _isZoomChanging = v
        GetMainSplitContainer().Panel1Collapsed = Not v
        GetTenthButton().Visible = Not v 'leave the button visible only when NOT in this panel
        GetLogoPictureBox().Visible = Not v

        If v Then
            GetButtonPanel().Width = ScreenLayoutHelper.ScaleX(10)
            TreeView_Init()
            GetThirdMenuItem().Text = StringTable5.GetResourceId(96587)
        Else
            GetButtonPanel().Width = ScreenLayoutHelper.ScaleX(31)
            GetThirdMenuItem().Text = StringTable5.GetResourceId(102001)
        End If

        ' Showing or hiding the tree panel changes the layout, and the fit modes derive the zoom
        ' from textControl1's size.
        RecalculateZoom()
    End Sub

    Private Sub ToggleButtons()
        ' _buttonsShown tracks the top, bottom and secondary panels together.
        If _buttonsShown Then
            SetButtonsVisible(False)
        Else
            SetButtonsVisible(True)
        End If
    End Sub

    Private Sub SetButtonsVisible(ByVal v As Boolean)
        GetTopPanel().Visible = v
        GetBottomPanel().Visible = v
        GetSecondaryPanel().Visible = v
        _buttonsShown = v

        If v Then
            MenuViewStatusBar.Text = StringTable5.GetResourceId(96669)
        Else
            MenuViewStatusBar.Text = StringTable5.GetResourceId(102044)
        End If
    End Sub

    Private Sub ToggleStatusBar()
        ' ToggleStatusBar reads _isSearching, where SetStatusBarVisible stores the ruler
        ' visibility.
        If _isSearching Then
            SetStatusBarVisible(False)
        Else
            SetStatusBarVisible(True)
        End If
    End Sub

    Private Sub SetStatusBarVisible(ByVal v As Boolean)
        GetTextRuler().Visible = v
        _isSearching = v

        If v Then
            MenuViewHorizontalRuler.Text = StringTable5.GetResourceId(96753)
        Else
            MenuViewHorizontalRuler.Text = StringTable5.GetResourceId(102077)
        End If
    End Sub


#Region "Zoom Buttons"

    Private Sub ZoomPlusEnter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        GetSecondNcButton().BackgroundImage = ScreenLayoutHelper.ResizeImage(ImageResources.Zoom_Plus_Gold, 1.0, True)
    End Sub

    Private Sub ZoomPlusLeave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        GetSecondNcButton().BackgroundImage = ScreenLayoutHelper.ResizeImage(ImageResources.Zoom_Plus_White, 1.0, True)
    End Sub

    Private Sub ZoomPlusMouseUp(ByVal sender As System.Object, ByVal e As System.EventArgs)
        GetSecondNcButton().BackgroundImage = ScreenLayoutHelper.ResizeImage(ImageResources.Zoom_Plus_Gold, 1.0, True)
        StopWatch.Stop()
        TimeFlag = False
    End Sub

    Private Sub ZoomPlusMouseDown(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TimeFlag = True

        GetSecondNcButton().BackgroundImage = ScreenLayoutHelper.ResizeImage(ImageResources.Zoom_Plus_Red, 1.0, True)

        ' The slider scale has two linear parts: 100..1000 is 10..100% at 10 ticks per percent,
        ' and 1000..1900 is 100..400% at 3 ticks per percent. Each branch adds 10%. The middle
        ' branch crosses 100%, so 950 (95%) becomes 1015 (105%).
        If GetZoomTrackBar().Value <= 900 Then
            GetZoomTrackBar().Value = GetZoomTrackBar().Value + 100
        ElseIf GetZoomTrackBar().Value <= 1000 Then
            GetZoomTrackBar().Value = ((GetZoomTrackBar().Value + 1000) - GetZoomTrackBar().Value) + (10 - (1000 - GetZoomTrackBar().Value) / 10) * 3
        ElseIf GetZoomTrackBar().Value <= 1870 Then
            GetZoomTrackBar().Value = GetZoomTrackBar().Value + 30
        Else
            GetZoomTrackBar().Value = 1900
        End If

        Dim dZoomValue As Integer

        If GetZoomTrackBar().Value <= 1000 Then
            dZoomValue = GetZoomTrackBar().Value / 10
        Else
            dZoomValue = 100 + (GetZoomTrackBar().Value - 1000) / 3
        End If

        ' Rounding down after the step makes a click land on the next multiple of 10 above: 105%
        ' goes to 1045 ticks, which is 115%, then 110%.
        dZoomValue = 10 * Math.Floor(dZoomValue / 10)

        ' No recalculation here, because in Normal mode it would reread the combo text, which
        ' still shows the old zoom, and undo this step.
        SetPageFitState(_PageFit.Normal, False)
        UpdateZoomControls(dZoomValue)
        NumMilliSecs = 0L
        LastTime = 0L
        StopWatch.Reset()
        StopWatch.Start()
        ' The handler does not return until the button is released. DoEvents lets MouseUp run and
        ' clear TimeFlag, and each pass may add a repeat step.
        Do Until Not TimeFlag
            System.Windows.Forms.Application.DoEvents()
            Call RunZoomPlusLoop()
        Loop

    End Sub


    Private Sub ZoomMinusEnter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        GetFirstNcButton().BackgroundImage = ScreenLayoutHelper.ResizeImage(ImageResources.Zoom_Minus_Gold, 1.0, True)
    End Sub

    Private Sub ZoomMinusLeave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        GetFirstNcButton().BackgroundImage = ScreenLayoutHelper.ResizeImage(ImageResources.Zoom_Minus_White, 1.0, True)
    End Sub

    Private Sub ZoomMinusMouseUp(ByVal sender As System.Object, ByVal e As System.EventArgs)
        GetFirstNcButton().BackgroundImage = ScreenLayoutHelper.ResizeImage(ImageResources.Zoom_Minus_Gold, 1.0, True)
        StopWatch.Stop()
        TimeFlag = False
    End Sub

    Private Sub ZoomMinusMouseDown(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TimeFlag = True
        GetFirstNcButton().BackgroundImage = ScreenLayoutHelper.ResizeImage(ImageResources.Zoom_Minus_Red, 1.0, True)

        ' This mirrors the plus steps: -30 ticks from 1030 up, -100 below 1000. The 1000..1029
        ' branch crosses below 100%, so 1015 (105%) becomes 950 (95%).
        If GetZoomTrackBar().Value >= 1030 Then
            GetZoomTrackBar().Value = GetZoomTrackBar().Value - 30
        ElseIf GetZoomTrackBar().Value >= 1000 Then
            GetZoomTrackBar().Value = GetZoomTrackBar().Value - (GetZoomTrackBar().Value - 1000) - (100 - ((GetZoomTrackBar().Value - 1000) * 10) / 3)
        ElseIf GetZoomTrackBar().Value >= 200 Then
            GetZoomTrackBar().Value = GetZoomTrackBar().Value - 100
        Else
            GetZoomTrackBar().Value = 100
        End If

        Dim dZoomValue As Integer

        If GetZoomTrackBar().Value <= 1000 Then
            dZoomValue = GetZoomTrackBar().Value / 10
        Else
            dZoomValue = 100 + (GetZoomTrackBar().Value - 1000) / 3
        End If

        ' Rounding up here makes a click land on the next multiple of 10 below: 105% reaches 95%,
        ' then 100%.
        dZoomValue = 10 * Math.Ceiling(dZoomValue / 10)

        ' As for zoom plus, a recalculation would reapply the old combo text.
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


    Private Sub ZoomComboKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Const kEnter As Char = Chr(13)

        Select Case e.KeyChar

            Case kEnter
                SetPageFitState(_PageFit.Normal, True)

        End Select

    End Sub

    Private Sub ZoomComboFocusChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        'change the zoom to the current combobox value
        If GetComboBox().Focused Then
            SetPageFitState(_PageFit.Normal, True)
        End If
    End Sub

    Private Sub ZoomSpinLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim ZoomInt As Integer
        ' This acts only while the slider has focus. Leaving a fit mode without recalculating
        ' keeps the slider value instead of the combo text.
        If GetZoomTrackBar().Focused Then

            If GetZoomTrackBar().Value <= 1000 Then
                ZoomInt = GetZoomTrackBar().Value / 10
            Else
                ZoomInt = 100 + (GetZoomTrackBar().Value - 1000) / 3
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
    ''' _ctrlDown tracks Ctrl on textControl1 only, so the Zoomed handler can tell Ctrl zooms apart
    ''' from other zooms.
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
        ' zoom paths update them themselves.
        If _ctrlDown = True Then

            If Not PageFit = _PageFit.Normal Then
                ' No recalculation, because it would reapply the combo's old text over the wheel
                ' zoom.
                SetPageFitState(_PageFit.Normal, False)
            End If

            Me.UpdateZoomControls(Me.textControl1.ZoomFactor)

        Else
            'do nothing Zoom occured through other means
        End If


    End Sub

    Private Sub RunZoomPlusLoop()

        Dim ZoomIncr As Boolean = False
        If TimeFlag Then
            If GetZoomTrackBar().Value < 1900 Then
                ' Repeat starts once the button has been held 600 ms, then steps at most once per
                ' 20 ms.
                If StopWatch.ElapsedMilliseconds >= 600L Then
                    NumMilliSecs = StopWatch.ElapsedMilliseconds - LastTime
                    If NumMilliSecs > 20L Then
                        LastTime = StopWatch.ElapsedMilliseconds
                        ZoomIncr = True
                    End If
                End If
            End If
        End If

        ' A 10-tick step is 1% on either side of 1000, because UpdateZoomControls re-derives the
        ' slider. For example, 1009 + 10 = 1019 gives 106%, which is written back as 1018.
        Do While ZoomIncr
            If GetZoomTrackBar().Value <= 1890 Then
                GetZoomTrackBar().Value = GetZoomTrackBar().Value + 10
            Else
                GetZoomTrackBar().Value = 1900
            End If

            Dim dZoomValue As Integer

            If GetZoomTrackBar().Value <= 1000 Then
                dZoomValue = GetZoomTrackBar().Value / 10
            Else
                dZoomValue = 100 + (GetZoomTrackBar().Value - 1000) / 3
            End If

            UpdateZoomControls(dZoomValue)
            ZoomIncr = False

            ' The loop runs again only if another 20 ms has passed. Otherwise control returns to
            ' the DoEvents loop in the mouse-down handler.
            If TimeFlag Then
                If GetZoomTrackBar().Value < 1900 Then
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

    Private Sub RunZoomMinusLoop()

        Dim ZoomIncr As Boolean = False
        If TimeFlag Then
            If GetZoomTrackBar().Value < 1900 Then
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
            If GetZoomTrackBar().Value >= 110 Then
                GetZoomTrackBar().Value = GetZoomTrackBar().Value - 10
            Else
                GetZoomTrackBar().Value = 100
            End If

            Dim dZoomValue As Integer

            If GetZoomTrackBar().Value <= 1000 Then
                dZoomValue = GetZoomTrackBar().Value / 10
            Else
                dZoomValue = 100 + (GetZoomTrackBar().Value - 1000) / 3
            End If

            UpdateZoomControls(dZoomValue)
            Application.DoEvents()
            ZoomIncr = False

            If TimeFlag Then
                If GetZoomTrackBar().Value > 100 Then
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
                ZoomText = GetComboBox().Text.Trim()
                ' The suffix that UpdateZoomControls appends is stripped, so text parses with or
                ' without it. Non-numeric text falls back to 100%.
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
                ' For example, width 900 with WidthDivide 9 gives 100%. Results outside 10..400
                ' are clamped in UpdateZoomControls.
                ZoomValue = Me.textControl1.Width / WidthDivide
            Case _PageFit.FitToWindow
                Dim FitHeight As Integer = Me.textControl1.Height / HeightDivide
                Dim FitWidth As Integer = Me.textControl1.Width / WidthDivide
                ' Taking the smaller value keeps the whole page visible in both directions.
                ZoomValue = Math.Min(FitHeight, FitWidth)
        End Select

        UpdateZoomControls(ZoomValue)

    End Sub

#End Region

    Public Sub SetPageFitState(ByVal FitType As _PageFit, Optional ByVal UpdateZoom As Boolean = True)
        PageFit = FitType

        ' Each mode disables exactly one of these three buttons.
        Select Case PageFit
            Case _PageFit.Normal
                GetButtonOrange().Enabled = False
                GetFourteenthButton().Enabled = True
                GetFifthButton().Enabled = True
            Case _PageFit.FitToWidth
                GetButtonOrange().Enabled = True
                GetFourteenthButton().Enabled = False
                GetFifthButton().Enabled = True

            Case _PageFit.FitToWindow
                GetButtonOrange().Enabled = True
                GetFourteenthButton().Enabled = True
                GetFifthButton().Enabled = False
        End Select

        If UpdateZoom Then
            'always recalculate the zoom value first in case change is due to screen resize
            RecalculateZoom()
            Application.DoEvents()
            'wait for any other event[s] that have started before locking the Focus on this.
            If ProcNotRunning Then textControl1.Focus()

        End If
    End Sub

    Public Sub UpdateZoomControls(ByVal zoom As Integer)
        'necessary to ensure the trackbar is also visually updated
        If (zoom > 400) Then
            zoom = 400
        End If
        If (zoom < 10) Then
            zoom = 10
        End If

        ' The slider and combo are set from ZoomFactor as read back, not from zoom, so they show
        ' what the control accepted.
        Me.textControl1.ZoomFactor = zoom
        If Me.textControl1.ZoomFactor > 100 Then
            ' For example, 150% gives 1150 ticks and 50% gives 500.
            GetZoomTrackBar().Value = 1000 + (Me.textControl1.ZoomFactor - 100) * 3
        Else
            GetZoomTrackBar().Value = Me.textControl1.ZoomFactor * 10
        End If

        GetComboBox().Text = Me.textControl1.ZoomFactor & StringTable5.GetResourceId(48075)
    End Sub

#End Region

    Friend Sub SetViewMode(ByVal d As Integer)

        Me.ViewMode = CType(d, _PageView)

        Select Case Me.ViewMode
            Case _PageView.PageLayout
                Me.textControl1.ViewMode = CType(256, TXTextControl.ViewMode)
                GetFifthButton().Visible = True
                GetExitMenuItem().Visible = True
                GetPanelNcB().Visible = True
                GetMenuItem2().Visible = True
                GetSecondMenuItem().Visible = True
                MenuSeparator8.Visible = True
                ' The divisors used by the fit modes are refreshed per view mode. SetViewMode
                ' itself does not recompute the zoom.
                ReportWriter.GetPageScale(Me.ViewMode, Me.WidthDivide, Me.HeightDivide)
                GetFilterPanel().Padding = New System.Windows.Forms.Padding(0, 0, 0, 0)
                GetMinimizeButton().Enabled = True
                GetCloseButton().Enabled = False

            Case _PageView.Continuous

                Me.textControl1.ViewMode = CType(512, TXTextControl.ViewMode)
                GetFifthButton().Visible = False
                GetExitMenuItem().Visible = False
                GetPanelNcB().Visible = False
                GetMenuItem2().Visible = False
                GetSecondMenuItem().Visible = False
                MenuSeparator8.Visible = False
                ReportWriter.GetPageScale(Me.ViewMode, Me.WidthDivide, Me.HeightDivide)
                GetFilterPanel().Padding = New System.Windows.Forms.Padding(20, 0, 0, 0)
                GetMinimizeButton().Enabled = False
                GetCloseButton().Enabled = True

        End Select
        Me.textControl1.Focus()
    End Sub

End Class

End Namespace
