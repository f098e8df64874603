' Handles keyboard moves between the stacked orange buttons of a panel, and a toggle button that
' shows or hides the first panel of the main split container. AppGlobals.PointCount holds the
' toggle state: 1 means the panel is shown and 0 means it is collapsed. The hover, click, key and
' Tab handlers all read that value, and only SetPanelCollapsed changes it and writes it to the
' main settings file. A splitter handler limits how far the main splitter can move while AutoFit
' is on.
Imports Charting
Imports Controls

Namespace PASS_2010
Partial Public NotInheritable Class ScatterPlotFrm1
    Inherits Form

    ''' <summary>
    ''' Up and Down are taken over only while _orangeButton has focus; every other key except the
    ''' one Tab case goes to the base class.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        Dim bHandled As Boolean = False

        If (keyData = Keys.Up) Or (keyData = Keys.Down) Then
            If (_orangeButton.Focused) Then

                If (keyData = Keys.Up) Then
                    For Each ctlCheck As Control In GetNcPanel().Controls
                        If (Not (ctlCheck Is _orangeButton) And ctlCheck.Visible) Then
                            If (TypeOf (ctlCheck) Is ButtonOrange) Then
                                ' A neighbour must touch exactly, so a Bottom of 64 matches only a
                                ' Top of 64. A gap of even one pixel finds nothing, and the first
                                ' match in Controls order wins.
                                If (ctlCheck.Bottom = _orangeButton.Top) Then

                                    ' The neighbour gets a synthetic single left click at 0,0
                                    ' through the form's mouse-down handling before it receives
                                    ' focus.
                                    OnButtonMouseDown(ctlCheck, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))

                                    ctlCheck.Focus()
                                    Exit For
                                End If
                            End If
                        End If
                    Next
                ElseIf (keyData = Keys.Down) Then
                    For Each ctlCheck As Control In GetNcPanel().Controls
                        If (Not (ctlCheck Is _orangeButton) And ctlCheck.Visible) Then
                            If (TypeOf (ctlCheck) Is ButtonOrange) Then
                                If (ctlCheck.Top = _orangeButton.Bottom) Then

                                    OnButtonMouseDown(ctlCheck, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))

                                    ctlCheck.Focus()
                                    Exit For
                                End If
                            End If
                        End If
                    Next
                ElseIf (keyData = Keys.Right) Then

                End If
                ' The arrow counts as handled even when no neighbour was found, so the base class
                ' never moves focus away from the orange buttons.
                bHandled = True
            End If

        ElseIf keyData = (Keys.Tab) Then

            If (NavButton.Focused) Then
                ' PointCount 0 means the first panel is collapsed, so Tab jumps straight to
                ' Button20.
                If (AppGlobals.PointCount = 0) Then
                    Button20.Focus()
                    bHandled = True
                End If
            End If

        End If

        If (bHandled = False) Then
            bHandled = MyBase.ProcessCmdKey(msg, keyData)
        End If

        Return bHandled
    End Function


    Private Sub ToggleButtonMouseEnter(ByVal d As Object, ByVal e As System.EventArgs) Handles NavButton.MouseEnter
        ' Hover uses a lighter colour and the Light images, and MouseLeave restores the Dark ones.
        ' A nonzero PointCount, meaning the panel is shown, offers the Collapse image.
        NavButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(82, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(188, Byte), Integer))
        If Not AppGlobals.PointCount = 0 Then
            NavButton.Image = ScreenLayoutHelper.ResizeImage(ImageResources.Panel_Collapse_Light, 1, True)
        Else
            NavButton.Image = ScreenLayoutHelper.ResizeImage(ImageResources.Panel_Expand_Light, 1, True)
        End If
    End Sub

    Private Sub ToggleButtonMouseLeave(ByVal d As Object, ByVal e As System.EventArgs) Handles NavButton.MouseLeave
        NavButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(48, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(124, Byte), Integer))
        If Not AppGlobals.PointCount = 0 Then
            NavButton.Image = ScreenLayoutHelper.ResizeImage(ImageResources.Panel_Collapse_Dark, 1, True)
        Else
            NavButton.Image = ScreenLayoutHelper.ResizeImage(ImageResources.Panel_Expand_Dark, 1, True)
        End If
    End Sub

    Private Sub ToggleButtonMouseClick(ByVal d As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NavButton.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' A left click flips the state: 0 shows the panel and anything else hides it.
            If AppGlobals.PointCount = 0 Then
                SetPanelCollapsed(True)
            Else
                SetPanelCollapsed(False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' True shows the first panel. At scale 1 the heights are 32 and 26 when shown, and 27 and 32
    ''' when collapsed. ContentPanel2 is sized from CurvedPanel, so CurvedPanel must be set first.
    ''' </summary>
    Private Sub SetPanelCollapsed(ByVal boo As Boolean)
        If boo Then
            AppGlobals.PointCount = 1
            NavButton.Image = ScreenLayoutHelper.ResizeImage(ImageResources.Panel_Collapse_Light, 1, True)
            CurvedPanel.Height = ScreenLayoutHelper.ScaleY(32)
            ContentPanel2.Height = CurvedPanel.Height - ScreenLayoutHelper.ScaleY(6)
            Me.GetMainSplitContainer().Panel1Collapsed = False
        Else
            AppGlobals.PointCount = 0
            NavButton.Image = ScreenLayoutHelper.ResizeImage(ImageResources.Panel_Expand_Light, 1, True)
            CurvedPanel.Height = ScreenLayoutHelper.ScaleY(27)
            ContentPanel2.Height = CurvedPanel.Height + ScreenLayoutHelper.ScaleY(5)
            Me.GetMainSplitContainer().Panel1Collapsed = True
        End If

        ' The state is stored as the text "0" or "1".
        ScreenLayoutHelper.WriteIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(67102), StringTable5.GetResourceId(70512), CStr(AppGlobals.PointCount), True)
    End Sub


    ''' <summary>
    ''' The first call, when SeriesCount is 0, only sets it to 1 and does not show the form. Later
    ''' calls restore and show MetaDisplayFrm. Both paths save the count and start the background
    ''' work.
    ''' </summary>
    Private Sub OpenMetaDisplay(ByVal d As Object, ByVal e As System.EventArgs)
        If AppGlobals.SeriesCount = 0 Then
            AppGlobals.SeriesCount = 1
        Else
            AppHelpers.RestoreAndShow(My.Forms.MetaDisplayFrm)
        End If
        ScreenLayoutHelper.WriteIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(67102), StringTable5.GetResourceId(67169), CStr(AppGlobals.SeriesCount), True)
        StartBackgroundWork()
    End Sub
    Private Sub ForwardClick(ByVal d As Object, ByVal e As System.EventArgs)
        _orangeButton.PerformClick()
    End Sub

    Private Sub HandlePaint(ByVal d As Object, ByVal e As System.Windows.Forms.PaintEventArgs)

    End Sub

    Private Sub ToggleOnKey(ByVal d As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles NavButton.KeyDown
        ' KeyData must match exactly, so Shift+Space or Ctrl+Return does not toggle.
        If e.KeyData = Keys.Space Or e.KeyData = Keys.Return Then
            ToggleButtonMouseClick(d, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
        End If
    End Sub

    Private Sub SplitterMoved(ByVal d As Object, ByVal e As System.Windows.Forms.SplitterEventArgs)
        If AutoFit Then
            ' The distance is clamped to the default: with a default of 200, a drag to 250 snaps
            ' back to 200. Smaller distances are kept as they are.
            If GetMainSplitter().SplitterDistance > _defaultSplitterDistance Then GetMainSplitter().SplitterDistance = _defaultSplitterDistance
            _lastSplitterDistance = GetMainSplitter().SplitterDistance
            Dim splitter As SplitContainer = GetMainSplitter()
            ' The clamped distance is passed to AppHelpers.SetSplitPanelCollapsed, and the
            ' container is then written back through SetMainSplitter.
            AppHelpers.SetSplitPanelCollapsed(_lastSplitterDistance, splitter)
            SetMainSplitter(splitter)
        End If
    End Sub

    Private Sub OnPlaceholderEvent(ByVal d As Object, ByVal e As System.EventArgs)


    End Sub

End Class
End Namespace
