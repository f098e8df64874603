' Runs the output form's lifecycle. On load it ties the file handler to the text control, restores
' saved layout choices and turns undo back on last. On resize and first show it hides toolbar
' controls that no longer fit. On closing it either cancels the close (Unaware and SystemAware) or
' asks to save, then writes the same layout keys that load reads. The DPI mode held in _dataStore
' picks the branch at every stage, and the key pairs in load and closing must stay in step.
Imports Charting
Imports Controls

Namespace PASS_2010
Partial Public NotInheritable Class OutputFrm
	Inherits System.Windows.Forms.Form

	Friend WithEvents editSeparator9 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents treeViewExpandHeadingsMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents treeViewCollapseHeadingsMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents pageSetupMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents createPageBreaksMenuItem As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents RecentList As System.Windows.Forms.ContextMenuStrip
	Public WithEvents FavoritesList As System.Windows.Forms.ContextMenuStrip
	Public WithEvents CurrentsList As System.Windows.Forms.ContextMenuStrip

	Private Sub OnFormLoad(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

		' Undo stays off while the control is set up and is turned back on just before
		' _initialized is set, once all setup is done.
		Me.textControl1.AllowUndo = False

		Me._fileHandler.TextControl = Me.textControl1

		ReportWriter.GetPageScale(CInt(ViewMode), WidthDivide, HeightDivide)

		' The document starts clean, so UpdateSaveState disables the clear item and FirstButton
		' (except in Unaware mode, where it changes nothing).
		Me._fileHandler.DocumentDirty = False
		UpdateSaveState()
		ArrangeToolbarButtons()
		AttachMenuHandlers()
		TimeFlag = False
		' The status label is built from resource text, the current input page, more resource text
		' and the total page count.
		Me.Label.Text = StringTable5.GetResourceId(101130) & CStr(Me.textControl1.InputPosition.Page) & StringTable5.GetResourceId(101143) & CStr(Me.textControl1.Pages)
		Me.VersionLabel.Text = StringTable5.GetResourceId(80413)
		Me.textControl1.DocumentTargetMarkers = False
		' The ruler is visible only while the scroll position is set to (1,1), then it is hidden
		' again.
		Me.TextRuler.Visible = True
		Me.textControl1.ScrollLocation = New Point(1, 1)
		Me.TextRuler.Visible = False
		InitializeMenus()
		' Each setting is read from the Fallback file under this form's name. The defaults are
		' True, True, True, False, view mode 1, a resource string and page fit 0, so on a first
		' run the status bar starts hidden.
		Me.SetPreviewVisible(CBool(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Fallback, Me.Name, StringTable5.GetResourceId(101152), CStr(True), 500)))
		Me.SetTreeViewVisible(CBool(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Fallback, Me.Name, StringTable5.GetResourceId(101167), CStr(True), 500)))
		Me.SetButtonsVisible(CBool(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Fallback, Me.Name, StringTable5.GetResourceId(101196), CStr(True), 500)))
		Me.SetStatusBarVisible(CBool(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Fallback, Me.Name, StringTable5.GetResourceId(101229), CStr(False), 500)))
		Me.SetViewMode(CInt(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Fallback, Me.Name, StringTable5.GetResourceId(101254), CStr(1), 500)))
		Me.ComboBox.Text = ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Fallback, Me.Name, StringTable5.GetResourceId(101271), StringTable5.GetResourceId(93823), 500)
		Me.SetPageFitState(CType(ScreenLayoutHelper.ReadIniValue(ScreenLayoutHelper.SettingsFile.Fallback, Me.Name, StringTable5.GetResourceId(101288), CStr(0), 500), _PageFit), True)
		' The tool tip goes through a local variable and is assigned back to the field after
		' styling.
		Dim tip As ToolTip = Me.toolTip
		ToolTipStyler.ConfigureToolTip(tip, Me)
		toolTip = tip
		Me.textControl1.AllowUndo = True
		_initialized = True

	End Sub


	''' <summary>
	''' Runs the resize layout once on first display, so controls are arranged before any resize
	''' happens.
	''' </summary>
	Private Sub OnFormResize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
		ArrangeControls(Me, New System.EventArgs)
	End Sub

	''' <summary>
	''' Does nothing while minimized. In the primary panel a control stays visible only if its right
	''' edge plus 10 scaled pixels reaches no further than EighthButton's left edge. With
	''' EighthButton.Left = 500 and ScaleX(10) = 10, Right = 490 shows and 491 hides.
	''' </summary>
	Private Sub ArrangeControls(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
		If Me.WindowState <> FormWindowState.Minimized Then
			Dim cb_best As ButtonOrange = Me.SecondButton
			For Each c As Control In Me.PrimaryPanel.Controls
				If (Not c Is Me.EighthButton) And (Not c Is Me.NinthButton) And (Not c Is Me.SidePanel) Then
					Select Case c.Name
						Case Me.FirstButton.Name, Me.SecondButton2.Name, Me.SixthButton.Name, Me.ThirdButton.Name, Me.SecondButton.Name, Me.ContentPanel.Name
							If Me.EighthButton.Left >= c.Right + ScreenLayoutHelper.ScaleX(10) Then
								c.Visible = True
							Else
								c.Visible = False
							End If

						' In PerMonitorAware mode the checkbox stays hidden even when there is room.
						Case Me.CheckBox.Name

							Select Case _dataStore
								Case ScreenLayoutHelper.DpiMode.PerMonitorAware
									c.Visible = False
								Case Else
									If Me.EighthButton.Left >= c.Right + ScreenLayoutHelper.ScaleX(10) Then
										c.Visible = True
									Else
										c.Visible = False
									End If
							End Select

						' Other controls must also start at least 10 scaled pixels right of
						' SecondButton, so they show only in the gap between SecondButton and
						' EighthButton.
						Case Else
							If Me.EighthButton.Left >= c.Right + ScreenLayoutHelper.ScaleX(10) Then
								If cb_best.Right <= c.Left - ScreenLayoutHelper.ScaleX(10) Then
									c.Visible = True
								Else
									c.Visible = False
								End If
							Else
								c.Visible = False
							End If
					End Select
				End If
			Next
			' After the space checks, these buttons are hidden in the given DPI modes whatever
			' room there is.
			Select Case _dataStore
				Case ScreenLayoutHelper.DpiMode.Unaware
					Me.ThirdButton2.Visible = False
				Case ScreenLayoutHelper.DpiMode.SystemAware
					Me.OutputButton.Visible = False
			End Select

			Dim primaryPanel As Panel = Me.PrimaryPanel
			ScreenLayoutHelper.ApplyPanelBackground(primaryPanel)
			Me.PrimaryPanel = DirectCast(primaryPanel, PanelNC)
			Me.PrimaryPanel.Refresh()
			' In the secondary panel every control except Label must start 10 scaled pixels right
			' of Label. PanelNcB is hidden in Continuous view even when it fits.
			For Each c As Control In Me.SecondaryPanel.Controls
				If Not (c Is Me.Label) Then
					If (Me.Label.Right <= c.Left - ScreenLayoutHelper.ScaleX(10)) Then
						If ((c Is Me.PanelNcB) And (Me.ViewMode = _PageView.Continuous)) Then
							c.Visible = False
						Else
							c.Visible = True
						End If
					Else
						c.Visible = False
					End If
				End If
			Next
			Me.SecondaryPanel.Refresh()
		End If
	End Sub

	Private Sub OnFormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		' In Unaware and SystemAware mode the close is cancelled but the code below still runs. The
		' form is hidden and its settings are saved instead of closing.
		Select Case _dataStore
			' Unaware mode also records AppGlobals.IsLoaded in the Main settings file.
			Case ScreenLayoutHelper.DpiMode.Unaware
				e.Cancel = True
				ScreenLayoutHelper.WriteIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(13354), StringTable5.GetResourceId(101303), AppGlobals.IsLoaded.ToString(), True)
			Case ScreenLayoutHelper.DpiMode.SystemAware
				e.Cancel = True
			Case Else
				' Other modes ask to save. Cancel stops the close and exits before any setting is
				' written, and any other answer falls through to saving.
				Select Case PromptForSave()
					Case System.Windows.Forms.DialogResult.Cancel : e.Cancel = True : Exit Sub
				End Select

		End Select
		' The window state is saved only if the form has been shown.
		If _hasBeenShown Then
			ScreenLayoutHelper.SaveWindowState(Me)
		End If
		Me.Visible = False
		' These keys match the ones read in OnFormLoad, so the next load restores the current
		' layout, view mode, page fit and combo box text.
		ScreenLayoutHelper.WriteIniValue(ScreenLayoutHelper.SettingsFile.Fallback, Me.Name, StringTable5.GetResourceId(101152), CStr(_layoutSuspended), True)
		ScreenLayoutHelper.WriteIniValue(ScreenLayoutHelper.SettingsFile.Fallback, Me.Name, StringTable5.GetResourceId(101167), CStr(_isZoomChanging), True)
		ScreenLayoutHelper.WriteIniValue(ScreenLayoutHelper.SettingsFile.Fallback, Me.Name, StringTable5.GetResourceId(101196), CStr(_buttonsShown), True)
		ScreenLayoutHelper.WriteIniValue(ScreenLayoutHelper.SettingsFile.Fallback, Me.Name, StringTable5.GetResourceId(101229), CStr(_isSearching), True)
		ScreenLayoutHelper.WriteIniValue(ScreenLayoutHelper.SettingsFile.Fallback, Me.Name, StringTable5.GetResourceId(101254), CStr(ViewMode), True)
		ScreenLayoutHelper.WriteIniValue(ScreenLayoutHelper.SettingsFile.Fallback, Me.Name, StringTable5.GetResourceId(101288), CStr(PageFit), True)
		ScreenLayoutHelper.WriteIniValue(ScreenLayoutHelper.SettingsFile.Fallback, Me.Name, StringTable5.GetResourceId(101271), Me.ComboBox.Text, True)
	End Sub

	Private Sub OnFormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

		Dispose()
		' In PerMonitorAware mode the form's slot is cleared so that it does not keep the disposed form.
		If _dataStore = ScreenLayoutHelper.DpiMode.PerMonitorAware Then
			AppGlobals.OutputForms(_pageNumber) = Nothing
		End If
		' Panel reset runs in every DPI mode, after disposal.
		PanelLayout.ResetPanels()

	End Sub

	''' <summary>
	''' The clear item's enabled state follows DocumentDirty, and FirstButton mirrors it. In Unaware
	''' mode neither control is touched.
	''' </summary>
	Private Sub UpdateSaveState()
		If _dataStore <> ScreenLayoutHelper.DpiMode.Unaware Then
			Me.RecentFilesClearItem.Enabled = Me._fileHandler.DocumentDirty
			Me.FirstButton.Enabled = Me.RecentFilesClearItem.Enabled
		End If
	End Sub

End Class
End Namespace
