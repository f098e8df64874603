' Creates the report output windows and keeps their page geometry in step with the global
' page-size and orientation settings. The main window is held in AppGlobals.ActiveOutputForm and a
' preview window in AppGlobals.OutputForm; further windows take free slots of
' AppGlobals.OutputForms. ApplyPageSettings first sets page size and margins, then, for the main
' window only, derives ProcessData.UnitFactor and PageLimit from the configured font, and finally
' asks GetPageScale for the window's scale divisors. PrepareFramesForUpdate and
' RestoreFramesAfterUpdate bracket a report rebuild and must be called as a pair. Both fixed
' windows must already exist, since neither method checks for Nothing.
Imports PASS_2010
Imports TXTextControl

Namespace Charting
    Partial Module ReportWriter
#Region "Declarations"
        Private StringCache As String()
#End Region

        ''' <summary>
        ''' The main window is opened before the preview. Each window gets its page settings as soon
        ''' as it is created.
        ''' </summary>
        Public Sub InitializeOutputFrames()
            OpenMainFrame()
            OpenPreviewFrame()
        End Sub
        Public Sub OpenPreviewFrame()
            ' The preview uses system-aware DPI and index 0, replacing whatever
            ' AppGlobals.OutputForm held before.
            AppGlobals.OutputForm = New OutputFrm(ScreenLayoutHelper.DpiMode.SystemAware, 0)
            AppGlobals.OutputForm.StartOutputFrm()
            ApplyPageSettings(AppGlobals.OutputForm)
        End Sub
        Public Sub OpenMainFrame()
            ' This is stored in ActiveOutputForm before ApplyPageSettings runs, so the identity
            ' test there treats this window as the main one and resets PageLimit, UnitFactor and
            ' CursorPosition for it.
            AppGlobals.ActiveOutputForm = New OutputFrm(ScreenLayoutHelper.DpiMode.Unaware, 0)
            AppGlobals.ActiveOutputForm.StartOutputFrm()
            ApplyPageSettings(AppGlobals.ActiveOutputForm)
        End Sub
        ''' <summary>
        ''' Returns the first empty slot from 1 to FileIndex; slot 0 is never searched. For example,
        ''' with FileIndex 5 and slots 1 and 2 filled, it returns 3. When every slot is taken, it
        ''' shows a message and returns 0 without creating a window.
        ''' </summary>
        Public Function OpenOutputFrame(DirectN As Boolean) As Integer
            '
            ' copies frm and returns its index
            '
            Dim Frm As OutputFrm
            Dim FrmOK As Boolean = False
            Dim bl As Boolean = True

            For i As Integer = 1 To AppGlobals.FileIndex
                If AppGlobals.OutputForms(i) Is Nothing Then
                    ' get next slot
                    OpenOutputFrame = i
                    bl = False
                    Exit For
                End If
            Next

            ' bl stays True only when the loop found no empty slot, which includes the case where
            ' FileIndex is below 1 and the loop never runs.
            If bl Then
                MsgBox("Maximum Outputs of " & CStr(AppGlobals.FileIndex) & " reached.", MsgBoxStyle.Exclamation, "Cannot Add New Output Form")
                Exit Function
            End If

            ' The window is given its own slot number as its index and per-monitor DPI awareness.
            AppGlobals.OutputForms(OpenOutputFrame) = New OutputFrm(ScreenLayoutHelper.DpiMode.PerMonitorAware, OpenOutputFrame)
            Frm = AppGlobals.OutputForms(OpenOutputFrame)
            Frm.StartOutputFrm()
            Frm.ProcNotRunning = True     ' keep this frm turned on
            ' With DirectN, a file is requested at once through FileOpen(""), and the window is
            ' shown only if that succeeds. On failure the form is hidden, closed and disposed, and
            ' the same slot index is still returned.
            If DirectN Then
                FrmOK = Frm.FileOpen("")
                If FrmOK Then
                    Frm.ShowOutputFrm()
                    ApplyPageSettings(AppGlobals.OutputForms(OpenOutputFrame))
                Else
                    Frm.Hide()
                    Frm.Close()
                    Frm.Dispose()
                End If
            Else
                ' using file load
                Frm.ShowOutputFrm()
                ' In this path the window is shown empty, and page settings are applied after it
                ' is shown, as in the DirectN path.
                ApplyPageSettings(AppGlobals.OutputForms(OpenOutputFrame))
            End If
        End Function

        ''' <summary>
        ''' In ViewMode 0, both divisors come from a table keyed by page-size kind and orientation,
        ''' each entry a constant times AnalysisData.DpiX. Any other ViewMode sets only WidthDivide.
        ''' For example, at DpiX 96 a Right portrait page in ViewMode 0 gives WidthDivide 9.6 and
        ''' HeightDivide about 14.509. The horizontal DPI is used for both axes.
        ''' </summary>
        Public Sub GetPageScale(Viewmode As Integer, ByRef WidthDivide As Double, ByRef HeightDivide As Double)
            '
            ' calculate viewfactors for Column or Row views
            '
            If Viewmode = 0 Then
                ' Case Else covers every page-size kind other than Right and Left. The inner Case
                ' Else covers every orientation other than Portrait.
                Select Case AppGlobals.ImportSettings
                    Case PageSizeKind.Right
                        Select Case AppGlobals.ExportFormatSettings
                            Case Orientation2.Portrait
                                WidthDivide = 0.1 * AppGlobals.AnalysisData.DpiX
                                HeightDivide = 0.151136 * AppGlobals.AnalysisData.DpiX
                            Case Else
                                WidthDivide = 0.15644 * AppGlobals.AnalysisData.DpiX
                                HeightDivide = 0.09375 * AppGlobals.AnalysisData.DpiX
                        End Select
                    Case PageSizeKind.Left
                        Select Case AppGlobals.ExportFormatSettings
                            Case Orientation2.Portrait
                                WidthDivide = 0.097 * AppGlobals.AnalysisData.DpiX
                                HeightDivide = 0.126307 * AppGlobals.AnalysisData.DpiX
                            Case Else
                                WidthDivide = 0.130739 * AppGlobals.AnalysisData.DpiX
                                HeightDivide = 0.091544 * AppGlobals.AnalysisData.DpiX
                        End Select
                    Case Else
                        Select Case AppGlobals.ExportFormatSettings
                            Case Orientation2.Portrait
                                WidthDivide = 0.1 * AppGlobals.AnalysisData.DpiX
                                HeightDivide = 0.12 * AppGlobals.AnalysisData.DpiX
                            Case Else
                                WidthDivide = 0.122917 * AppGlobals.AnalysisData.DpiX
                                HeightDivide = 0.1 * AppGlobals.AnalysisData.DpiX
                        End Select
                End Select
            Else
                ' bikini view
                Select Case AppGlobals.ImportSettings
                    ' HeightDivide is never assigned in this branch, so the value passed in by the
                    ' caller is left unchanged.
                    Case PageSizeKind.Right
                        Select Case AppGlobals.ExportFormatSettings
                            Case Orientation2.Portrait
                                WidthDivide = 0.086 * AppGlobals.AnalysisData.DpiX
                            Case Else
                                WidthDivide = 0.14 * AppGlobals.AnalysisData.DpiX
                        End Select
                    Case PageSizeKind.Left

                        Select Case AppGlobals.ExportFormatSettings
                            Case Orientation2.Portrait
                                WidthDivide = 0.083 * AppGlobals.AnalysisData.DpiX
                            Case Else
                                WidthDivide = 0.117 * AppGlobals.AnalysisData.DpiX
                        End Select
                    Case Else

                        Select Case AppGlobals.ExportFormatSettings
                            Case Orientation2.Portrait
                                WidthDivide = 0.086 * AppGlobals.AnalysisData.DpiX
                            Case Else
                                WidthDivide = 0.11 * AppGlobals.AnalysisData.DpiX
                        End Select
                End Select
            End If

        End Sub
        Public Sub ApplyPageSettings(ByRef Frm As OutputFrm)
            Dim fnt As Charting2.FontType
            Dim fsz As System.Drawing.Font
            Dim scln As Double

            ' Page size and margins must be set first, because scln below is computed from them.
            Call SetPageSizeAndMargins(Frm.textControl1, True)

            With Frm.textControl1
                If Frm Is AppGlobals.ActiveOutputForm Then
                    ' A zero MarginRight means no line limit: PageLimit gets a large fixed value
                    ' and UnitFactor is set to 0.
                    If AppGlobals.MarginRight = 0 Then
                        AppGlobals.ProcessData.PageLimit = 21474836
                        AppGlobals.ProcessData.UnitFactor = 0
                    Else
                        ' scln is one hundredth of the usable length. Portrait uses page height
                        ' and other orientations use page width, and both subtract the top and
                        ' bottom margins. For example, with an 850x1100 page, top margin 50 and
                        ' bottom margin 50, portrait gives (1100-50-50)/100 = 10.
                        Select Case AppGlobals.ExportFormatSettings
                            Case Orientation2.Portrait
                                scln = (.PageSize.Height - .PageMargins.Top - .PageMargins.Bottom) / 100
                            Case Else
                                scln = (.PageSize.Width - .PageMargins.Top - .PageMargins.Bottom) / 100
                        End Select

                        ' get style number of input font
                        PlotParameterReader.ReadFontSettings(AppGlobals.FontStyleName, fnt)

                        ' A bold point-size font is built from the stored font settings.
                        ' UnitFactor is 0.95 divided by the font's line height after conversion
                        ' through FromPrimaryUnits.
                        fsz = New System.Drawing.Font(fnt.FontName, fnt.Size, FontStyle.Bold, GraphicsUnit.Point)
                        AppGlobals.ProcessData.UnitFactor = 0.95 / AppHelpers.FromPrimaryUnits(fsz.Height)

                        ' Larger fonts are scaled down in bands: 11-15 by (s-1)/s, 16-20 by
                        ' (s-2)/s, 21-25 by (s-3)/s, and 26 or more by (s-4)/s. For example, size
                        ' 12 multiplies by 11/12. Sizes below 11, and fractional sizes falling
                        ' between bands such as 15.5, are left unchanged.
                        If 11 <= fsz.Size And fsz.Size <= 15 Then
                            AppGlobals.ProcessData.UnitFactor = AppGlobals.ProcessData.UnitFactor * ((fsz.Size - 1) / fsz.Size)
                        ElseIf 16 <= fsz.Size And fsz.Size <= 20 Then
                            AppGlobals.ProcessData.UnitFactor = AppGlobals.ProcessData.UnitFactor * ((fsz.Size - 2) / fsz.Size)
                        ElseIf 21 <= fsz.Size And fsz.Size <= 25 Then
                            AppGlobals.ProcessData.UnitFactor = AppGlobals.ProcessData.UnitFactor * ((fsz.Size - 3) / fsz.Size)
                        ElseIf 26 <= fsz.Size Then
                            AppGlobals.ProcessData.UnitFactor = AppGlobals.ProcessData.UnitFactor * ((fsz.Size - 4) / fsz.Size)
                        End If
                        ' CInt rounds to the nearest integer, with halves going to even. For
                        ' example, scln 10 with UnitFactor 2.5 gives 25 - 1 = 24.
                        AppGlobals.ProcessData.PageLimit = CInt(scln * AppGlobals.ProcessData.UnitFactor - 1)
                        fsz.Dispose()
                    End If
                    ' The cursor position is reset for the main window in both branches, but never
                    ' for other windows.
                    AppGlobals.ProcessData.CursorPosition = 0
                End If
                ' This runs for every window with that window's own ViewMode. The results are
                ' written back through ByRef into the window's WidthDivide and HeightDivide.
                Call GetPageScale(Frm.ViewMode, Frm.WidthDivide, Frm.HeightDivide)
                ' The flag is cleared after the refit, so later calls do not resize the page again
                ' until something sets it once more.
                If Frm.PageFormatChanged Then
                    ' change the page size
                    Frm.SetPageFitState(Frm.PageFit, True)
                    Frm.PageFormatChanged = False
                End If
            End With
        End Sub
        ''' <summary>
        ''' The print path applies the uniform printing margins and the scale divisors. It skips the
        ''' PageLimit and font calculation done for screen windows.
        ''' </summary>
        Public Sub ApplyPrintingPageSettings(ByRef Frm As PrintingFrm)

            Call SetPageSizeAndMargins(Frm.textControl1, False)
            Call GetPageScale(Frm.Viewmode, Frm.WidthDivide, Frm.HeightDivide)

        End Sub
        ''' <summary>
        ''' Page size follows ImportSettings, and landscape is set only for Orientation2.Landscape.
        ''' ChgSettings chooses between the screen margins and a uniform 50 on every side.
        ''' </summary>
        Public Sub SetPageSizeAndMargins(ByRef TxT As TXTextControl.TextControl, Optional ChgSettings As Boolean = True)

            With TxT
                Select Case AppGlobals.ImportSettings
                    Case PageSizeKind.Right
                        .PageSize = New System.Drawing.Size(850, 1400)
                    Case PageSizeKind.Left
                        .PageSize = New System.Drawing.Size(830, 1170)
                    Case Else
                        .PageSize = New System.Drawing.Size(850, 1100)
                End Select

                Select Case AppGlobals.ExportFormatSettings
                    Case Orientation2.Landscape
                        .Landscape = True
                    Case Else
                        .Landscape = False
                End Select
                If ChgSettings Then
                    ' not printing
                    .PageMargins.Left = 75
                    .PageMargins.Right = 10
                    .PageMargins.Bottom = 50
                    ' The top margin is 50 when MarginRight is zero or when both PageWidth and
                    ' MarginBottom are zero; otherwise it is 30. VB's And and Or evaluate every
                    ' operand here.
                    If (AppGlobals.PageWidth = 0 And AppGlobals.MarginBottom = 0) Or AppGlobals.MarginRight = 0 Then
                        .PageMargins.Top = 50
                    Else
                        .PageMargins.Top = 30
                    End If
                Else
                    ' printing
                    .PageMargins = New TXTextControl.PageMargins(50, 50, 50, 50)
                End If
            End With
        End Sub
        ''' <summary>
        ''' Disables both fixed windows and stops their processing flags, then clears the main
        ''' window's text and tree. ViewState 0 clears on every call. Other view states clear only
        ''' when ViewChanged is 1, and then move it to 2. Layout stays suspended until
        ''' RestoreFramesAfterUpdate resumes it.
        ''' </summary>
        Public Sub PrepareFramesForUpdate(ByRef view As PassStructures.PlotLayout)
            AppGlobals.ActiveOutputForm.ProcNotRunning = False
            AppGlobals.OutputForm.ProcNotRunning = False
            AppGlobals.ActiveOutputForm.textControl1.AllowUndo = False
            AppGlobals.ActiveOutputForm.Label.Visible = False
            AppGlobals.ActiveOutputForm.NavigationTree.Visible = False
            Select Case AppGlobals.ColorSettings.ViewState
                Case 0
                    AppGlobals.ActiveOutputForm.textControl1.SelectAll()
                    AppGlobals.ActiveOutputForm.textControl1.Clear()
                    AppGlobals.ActiveOutputForm.NavigationTree.Nodes.Clear()
                    ' The emptied tree's target names go too, so the report's own names are the window's known targets.
                    AppGlobals.ActiveOutputForm.PreviousTargets = Nothing
                    AppGlobals.ActiveOutputForm.textControl1.SendToBack()
                    AppGlobals.ActiveOutputForm.FilterPanel.Dock = DockStyle.Fill
                Case Else
                    ' After ViewChanged is set to 2 below, later calls in the same view state
                    ' leave the existing content in place.
                    If AppGlobals.ColorSettings.ViewChanged = 1 Then
                        AppGlobals.ActiveOutputForm.textControl1.SelectAll()
                        AppGlobals.ActiveOutputForm.textControl1.Clear()
                        AppGlobals.ActiveOutputForm.NavigationTree.Nodes.Clear()
                        AppGlobals.ActiveOutputForm.textControl1.SendToBack()
                        AppGlobals.ActiveOutputForm.FilterPanel.Dock = DockStyle.Fill
                        AppGlobals.ColorSettings.ViewChanged = 2
                    End If
            End Select
            ' Both target modes of the passed layout are set to 1 for the rebuild.
            view.HeaderTargetMode = 1
            view.FieldTargetMode = 1
            AppGlobals.ActiveOutputForm.Enabled = False
            AppGlobals.OutputForm.Enabled = False
            ' SuspendLayout must be matched by the ResumeLayout in RestoreFramesAfterUpdate, or
            ' the control stays suspended.
            AppGlobals.ActiveOutputForm.textControl1.SuspendLayout()
        End Sub
        ''' <summary>
        ''' Layout is resumed before the page label is built, so InputPosition.Page and Pages are
        ''' read after layout restarts.
        ''' </summary>
        Public Sub RestoreFramesAfterUpdate()
            AppGlobals.ActiveOutputForm.Enabled = True
            AppGlobals.OutputForm.Enabled = True
            AppGlobals.ActiveOutputForm.Label.Visible = True
            AppGlobals.ActiveOutputForm.NavigationTree.Visible = True

            AppGlobals.ActiveOutputForm.ProcNotRunning = True
            AppGlobals.OutputForm.ProcNotRunning = True

            AppGlobals.ActiveOutputForm.textControl1.ResumeLayout()

            AppGlobals.ActiveOutputForm.textControl1.BringToFront()
            Dim j As Boolean = AppGlobals.ActiveOutputForm.textControl1.Focus()
            Select Case AppGlobals.ColorSettings.ViewState
                Case 0
                    ' Only ViewState 0 moves the caret to the start. Other states keep the current
                    ' position, and the label reports the page at that position.
                    AppGlobals.ActiveOutputForm.textControl1.InputPosition = New InputPosition(0)
            End Select
            AppGlobals.ActiveOutputForm.Label.Text = "Annual Income Statement: Page " & AppGlobals.ActiveOutputForm.textControl1.InputPosition.Page & " of " & AppGlobals.ActiveOutputForm.textControl1.Pages
            ' Pending window messages are processed before the optional temporary copy is saved.
            ' The copy is saved only when AppGlobals.IsLoaded is set.
            Application.DoEvents()
            If AppGlobals.IsLoaded Then
                AppGlobals.ActiveOutputForm.SaveTempCopy(ScreenLayoutHelper.DpiMode.SystemAware)
            End If
            ' Undo stays off for the whole rebuild and is turned back on only here, after the
            ' content has been written.
            AppGlobals.ActiveOutputForm.textControl1.AllowUndo = True
            AppGlobals.ActiveOutputForm.ShowOutputFrm()

        End Sub
        ''' <summary>
        ''' A value of 0 maps to 0 and 1 maps to -1, VB's numeric True. Any other value leaves that
        ''' layout field unchanged. ll and ul are only read, even though they are passed ByRef.
        ''' </summary>
        Public Sub SetScrollDirections(ByRef layout As PassStructures.PlotLayout, ByRef ll As Integer, ByRef ul As Integer)
            Select Case ll
                Case 0
                    layout.BoldHeaders = 0
                Case 1
                    layout.BoldHeaders = -1
            End Select
            Select Case ul
                Case 0
                    layout.UnderlineHeaders = 0
                Case 1
                    layout.UnderlineHeaders = -1
            End Select

        End Sub
        ''' <summary>
        ''' Empty text returns 0 without creating a Graphics object, and VB's Len also treats
        ''' Nothing as length 0. Otherwise the text is measured in the main window's text-control
        ''' font and the width is multiplied by 11. For example, a measured width of 20.4 gives
        ''' 224.4, which rounds to 224.
        ''' </summary>
        Public Function MeasureTextWidth(ByRef strText As String) As Integer
            If Len(strText) > 0 Then
                Dim g As System.Drawing.Graphics = AppGlobals.ActiveOutputForm.CreateGraphics
                MeasureTextWidth = CInt(g.MeasureString(strText, AppGlobals.ActiveOutputForm.textControl1.Font).Width * 11)
                g.Dispose()
            Else
                MeasureTextWidth = 0
            End If
        End Function


    End Module
End Namespace
