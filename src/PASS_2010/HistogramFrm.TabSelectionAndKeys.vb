' Rebuilds the histogram's legend labels and runs the form's left-hand button column, its
' collapsible header panel and its main splitter. WireUpButtons moves every tab page's controls
' into one panel and hooks each ButtonOrange to SelectButton. SelectButton pairs a button with the
' panel whose name holds the same number. ProcessCmdKey moves that selection with the arrow keys.
' The header button shows or hides a template panel, using AppGlobals.PointCount as the shared
' expanded flag and writing it to the settings file.
Imports Charting
Imports Controls

Namespace PASS_2010
Partial Public NotInheritable Class HistogramFrm
    Inherits System.Windows.Forms.Form

#Region " Custom Functions "

    ''' <summary>
    ''' Set the legend labels to the various series defined.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub BuildLegendLabels()

        Dim numPreviousLabels As Integer
        Dim counter As Integer
        Dim compLabel As String
        Dim error_counter As Integer
        Dim TempLegends(0) As Charting2.LegendGroupType

        numPreviousLabels = _histogram.Legend.NumVLab

        ' The legend array is used from index 0 through NumVLab inclusive, so the old entries are
        ' deep-cloned here before the ReDim below discards them.
        ReDim TempLegends(numPreviousLabels)
        'save current Legend labels
        For counter = 0 To _histogram.Legend.NumVLab
            TempLegends(counter) = AppHelpers.DeepClone(_histogram.Legend.VLab(counter))
        Next

        'create more legend labels turn on
        _histogram.Legend.NumVLab = _histogram.NumLines + _histogram.NumExtraLines
        ' ReDim without Preserve empties the array; the new count is every plotted line plus every
        ' extra line.
        ReDim _histogram.Legend.VLab(_histogram.Legend.NumVLab)
        ' Entries are carried over by position up to the smaller of the old count and NumLines.
        ' Example: 5 old labels, NumLines 3 and 2 extra lines give NumVLab 5, copy 0 to 3, then
        ' place the extra lines at 4 and 5.
        For counter = 0 To SpecialFunctions.Minimum(numPreviousLabels, _histogram.NumLines)
            _histogram.Legend.VLab(counter) = AppHelpers.DeepClone(TempLegends(counter))
        Next
        ' error_counter is the write position for extra-line entries and is raised before each
        ' write, so extra lines follow the last copied entry.
        error_counter = SpecialFunctions.Minimum(numPreviousLabels, _histogram.NumLines)
        For counter = 1 To _histogram.NumExtraLines
            compLabel = _histogram.ExtraLines(counter).Label
            Dim match_index As Integer = 0
            ' Loop through the previous extra-line entries in the legend array and determine
            ' if the extra line is available.
            For i As Integer = _histogram.NumLines + 1 To numPreviousLabels
                ' Extra lines are matched to old entries by label text, not position. If two old
                ' entries share a label the later one wins, because the loop does not stop at a
                ' match.
                If compLabel = TempLegends(i).RefLineLabel Then
                    match_index = i
                End If
            Next

            error_counter += 1
            ' The search starts above index 0, so match_index 0 can only mean no match.
            If match_index > 0 Then
                _histogram.Legend.VLab(error_counter) = AppHelpers.DeepClone(TempLegends(match_index))
            Else
                ' Create a new entry in the legend.
                _histogram.Legend.VLab(error_counter).TxT = AppHelpers.DeepClone(PlotHelpers.CreateTextLine(1, compLabel, _
                                            8, System.Drawing.Color.Black, StringTable5.GetResourceId(28276), 0, 0, 0, _
                                            0, 1, 1, 0, 0, 0))
                _histogram.Legend.VLab(error_counter).CustomFont = 0
                _histogram.Legend.VLab(error_counter).CustomLabel = 0
                _histogram.Legend.VLab(error_counter).CustomLayout = 0
                _histogram.Legend.VLab(error_counter).Length = 20
                _histogram.Legend.VLab(error_counter).Show = 0
                _histogram.Legend.VLab(error_counter).Width = 1
                _histogram.Legend.VLab(error_counter).RefLineLabel = compLabel
            End If


        Next

        Call FillLineList(_histogram.Legend.NumVLab - 1)

    End Sub

    ''' <summary>
    ''' Moves every control of the tab pages onto the form's panel
    ''' and adds a MouseDown event handler to every button
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub WireUpButtons()
        Dim tp As TabPage
        Dim c As Control
        For Each tp In Me.GetMainTabControl().TabPages
            ' The controls are copied to an array first: adding a control to another container
            ' removes it from tp.Controls, which would change that collection while it is being
            ' enumerated.
            Dim pageControls(tp.Controls.Count - 1) As Control
            tp.Controls.CopyTo(pageControls, 0)
            For Each c In pageControls
                Me.GetBlueBorderPanel2().Controls.Add(c)
            Next
        Next

        Dim ctl1 As Control
        For Each ctl1 In Me.GetNcPanel1().Controls
            ' Only ButtonOrange controls are counted and hooked; other controls in the panel keep
            ' their own mouse handling.
            If TypeOf ctl1 Is ButtonOrange Then
                Me._buttonCount += 1
                AddHandler ctl1.MouseDown, AddressOf SelectButton
            End If
        Next
        'Set Initial Button
        SelectButton(Me.GetOrangeButton5(), New System.Windows.Forms.MouseEventArgs(Windows.Forms.MouseButtons.Left, 1, 0, 0, 0))
    End Sub

    Private Sub SelectButton(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Only the left button changes the selection, and clicking the button that is already
        ' selected does nothing.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim Sselect As ButtonOrange = CType(sender, ButtonOrange)

            If Not Sselect Is _btnOrange1 Then
                'Deselect current button
                Me._btnOrange1.IsSelected = False
                ' TabStop follows the selection, so tabbing into the column lands only on the
                ' selected button; the arrow keys in ProcessCmdKey move between buttons.
                Me._btnOrange1.TabStop = False


                'Select the new button
                Sselect.TabStop = True
                Sselect.IsSelected = True

                'Make "this" button the selected button
                Me._btnOrange1 = Sselect

                Dim buttonIndex As Integer
                ' Buttons and panels are paired by the integer read from their names, for example
                ' a button and a panel whose names both read as 3.
                buttonIndex = TextUtilities.ReadIntegerField(Me._btnOrange1.Name)

                'Make the panel with the same number as the button active
                Dim c1 As Control
                For Each c1 In Me.GetBlueBorderPanel2().Controls
                    Dim controlIndex As Integer
                    controlIndex = TextUtilities.ReadIntegerField(c1.Name)
                    If buttonIndex = controlIndex Then
                        c1.Enabled = True
                        c1.BringToFront()
                        ' Only the first control with the matching number is enabled and raised.
                        Exit For
                    End If
                Next

                'Disable all other panels
                Dim c As Control
                ' Every control whose number differs from the button's is disabled.
                For Each c In Me.GetBlueBorderPanel2().Controls
                    Dim controlIndex As Integer
                    controlIndex = TextUtilities.ReadIntegerField(c.Name)
                    If buttonIndex <> controlIndex Then
                        c.Enabled = False
                    End If
                Next
            End If
        End If
    End Sub

    Private Sub FocusSelectedButton(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Focus is set once the form is shown, because focusing a control takes effect only when
        ' it is visible.
        Me._btnOrange1.Focus()
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Dim HandledCommand As Boolean = False

        ' keyData carries modifier bits, so Shift+Up or Ctrl+Down do not match and fall through to
        ' the base handling.
        If keyData = Keys.Up Or keyData = Keys.Down Then
            If _btnOrange1.Focused Then


                Select Case keyData
                    Case Keys.Up
                        Dim cTIU As Control
                        For Each cTIU In Me.GetNcPanel1().Controls
                            If Not cTIU Is Me._btnOrange1 And cTIU.Visible = True Then
                                If TypeOf cTIU Is ButtonOrange Then
                                    ' The button above is the visible ButtonOrange whose bottom
                                    ' edge exactly touches the selected button's top. A button
                                    ' separated by any gap is never reached.
                                    If cTIU.Bottom = Me._btnOrange1.Top Then
                                        SelectButton(cTIU, New System.Windows.Forms.MouseEventArgs(Windows.Forms.MouseButtons.Left, 1, 0, 0, 0))
                                        cTIU.Focus()

                                        Exit For
                                    End If
                                End If
                            End If
                        Next
                        Exit Select

                    Case Keys.Down
                        Dim cTID As Control
                        For Each cTID In Me.GetNcPanel1().Controls
                            If Not cTID Is Me._btnOrange1 And cTID.Visible = True Then
                                If TypeOf cTID Is ButtonOrange Then
                                    ' This mirrors the Up case: the next button must start exactly
                                    ' at the selected button's bottom.
                                    If cTID.Top = Me._btnOrange1.Bottom Then
                                        SelectButton(cTID, New System.Windows.Forms.MouseEventArgs(Windows.Forms.MouseButtons.Left, 1, 0, 0, 0))
                                        cTID.Focus()

                                        Exit For
                                    End If
                                End If
                            End If
                        Next
                        Exit Select
                    Case Keys.Right
                        Exit Select
                End Select
                ' The key counts as handled even when no neighbour is found, so Up on the top
                ' button does nothing instead of moving focus out of the column.
                HandledCommand = True
            End If
        ElseIf (keyData = Keys.Tab) And Me.GetButton68().Focused Then
            ' Tab from the header while its panel is collapsed (PointCount 0) goes straight to
            ' FifthButton. While the panel is expanded, Tab follows the normal order.
            If AppGlobals.PointCount = 0 Then
                Me.GetFifthButton().Focus()
                HandledCommand = True
            End If

        End If

        If Not HandledCommand Then
            HandledCommand = MyBase.ProcessCmdKey(msg, keyData)
        End If

        Return HandledCommand

    End Function


    Private Sub OnHeaderMouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button68.MouseEnter
        ' Hovering shows the lighter colour and icon. The collapse icon appears when PointCount is
        ' nonzero (expanded), and the expand icon when it is zero.
        Me.GetButton68().ForeColor = System.Drawing.Color.FromArgb(CType(82, Byte), CType(129, Byte), CType(188, Byte))
        If AppGlobals.PointCount <> 0 Then
            Me.GetButton68().Image = ScreenLayoutHelper.ResizeImage(ImageResources.Panel_Collapse_Light, 1.0, True)
        Else
            Me.GetButton68().Image = ScreenLayoutHelper.ResizeImage(ImageResources.Panel_Expand_Light, 1.0, True)
        End If
    End Sub

    Private Sub OnHeaderMouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button68.MouseLeave
        Me.GetButton68().ForeColor = System.Drawing.Color.FromArgb(CType(48, Byte), CType(82, Byte), CType(124, Byte))
        If AppGlobals.PointCount <> 0 Then
            Me.GetButton68().Image = ScreenLayoutHelper.ResizeImage(ImageResources.Panel_Collapse_Dark, 1.0, True)
        Else
            Me.GetButton68().Image = ScreenLayoutHelper.ResizeImage(ImageResources.Panel_Expand_Dark, 1.0, True)
        End If
    End Sub

    Private Sub OnHeaderMouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button68.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' PointCount 0 means collapsed, so each left click switches the panel to the opposite
            ' state.
            If AppGlobals.PointCount = 0 Then
                SetPanelCollapsed(True)
            Else
                SetPanelCollapsed(False)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Despite the method name, True expands the panel: it sets PointCount to 1 and uncollapses
    ''' Panel1. False collapses the panel.
    ''' </summary>
    Private Sub SetPanelCollapsed(ByVal ShowTemplate As Boolean)
        If ShowTemplate Then
            AppGlobals.PointCount = 1
            'Expand the Template if the button is clicked
            Me.GetButton68().Image = ScreenLayoutHelper.ResizeImage(ImageResources.Panel_Collapse_Light, 1.0, True)
            Me.GetPanelCurved62().Height = ScreenLayoutHelper.ScaleY(32)
            ' Expanded, the curved header is 32 and Panel60 is 26. Collapsed, the header is 27 and
            ' Panel60 is 32. Each value is scaled through ScaleY.
            Me.GetPanel60().Height = Me.GetPanelCurved62().Height - ScreenLayoutHelper.ScaleY(6)
            Me.GetSplitContainer42().Panel1Collapsed = False

        Else
            AppGlobals.PointCount = 0
            Me.GetButton68().Image = ScreenLayoutHelper.ResizeImage(ImageResources.Panel_Expand_Light, 1.0, True)
            Me.GetPanelCurved62().Height = ScreenLayoutHelper.ScaleY(27)
            Me.GetPanel60().Height = Me.GetPanelCurved62().Height + ScreenLayoutHelper.ScaleY(5)
            Me.GetSplitContainer42().Panel1Collapsed = True
        End If

        ' The state is persisted as the text 0 or 1.
        ScreenLayoutHelper.WriteIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(67102), StringTable5.GetResourceId(70512), CStr(AppGlobals.PointCount), True)

    End Sub

    Private Sub OpenMetaDisplay(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' The first call only sets SeriesCount to 1 and does not show MetaDisplayFrm; later calls
        ' restore and show it. In both cases the count is persisted and background work is
        ' started.
        If AppGlobals.SeriesCount = 0 Then
            AppGlobals.SeriesCount = 1
        Else
            Call AppHelpers.RestoreAndShow(My.Forms.MetaDisplayFrm)
        End If
        ScreenLayoutHelper.WriteIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(67102), StringTable5.GetResourceId(67169), CStr(AppGlobals.SeriesCount), True)
        Call StartBackgroundWork()
    End Sub

    Private Sub ClickButton(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Forwards to ButtonOrange66, so this trigger runs that button's click handling.
        Me.GetButtonOrange66().PerformClick()
    End Sub

    Private Sub OnSpaceOrEnterKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Button68.KeyDown
        If e.KeyData = Keys.Space Or e.KeyData = Keys.Enter Then
            ' Space or Enter reuses the mouse path with a synthetic left click, so the keyboard
            ' toggles the panel the same way the mouse does.
            OnHeaderMouseDown(sender, New System.Windows.Forms.MouseEventArgs(Windows.Forms.MouseButtons.Left, 1, 0, 0, 0))
        End If
    End Sub

    ''' <summary>
    ''' Keep the splitter from moving past its default distance and save the resulting distance.
    ''' </summary>
    ''' <param name="sender">Object</param>
    ''' <param name="e">SplitterEvent Arg</param>
    ''' <remarks></remarks>
    Private Sub OnSplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs)

        ' Moves raised before _isReady is set are ignored, so splitter changes made during loading
        ' are neither clamped nor stored.
        If _isReady Then
            ' _defaultSplitterDistance is an upper bound. With a default of 200, a drag to 260 is
            ' pushed back to 200, and 200 is stored.
            If GetMainSplitter().SplitterDistance > _defaultSplitterDistance Then
                GetMainSplitter().SplitterDistance = _defaultSplitterDistance
            End If
            _lastSplitterDistance = GetMainSplitter().SplitterDistance

            Dim splitter As SplitContainer = GetMainSplitter()
            ' The splitter is read into a local, updated by SetSplitPanelCollapsed with the stored
            ' distance, and handed back through SetMainSplitter.
            AppHelpers.SetSplitPanelCollapsed(Me._lastSplitterDistance, splitter)
            SetMainSplitter(splitter)
        End If

    End Sub


#End Region


End Class
End Namespace
