' Drives the Guide Me step-through on the panel form and the macro file actions.
' UpdateGuideMeButtons starts or stops a run, or moves one step, with the shared _macroState
' object deciding the button and menu states. It loads the panel items on first use and hands the
' step direction to Evaluator.NavigateFields. The other methods load, save or reset the Records
' array through ScriptRunner and redraw it with DisplayFields. MacroOptionUpdate copies the
' options of the current field into its record.
#Region "Imports statements"
Imports Charting
#End Region

Namespace PASS_2010
Partial Public Class PanelFrm
    Inherits System.Windows.Forms.Form





    ''' <summary>
    ''' d is matched case-insensitively. JJ is 1 for a start and for NEXT, 2 for PREVIOUS, and stays
    ''' 0 for any other string, which still reaches NavigateFields with no button changes.
    ''' </summary>
    Private Sub UpdateGuideMeButtons(ByVal d As String)
        Dim oldColor As Color
        Dim JJ As Integer
        Dim backOFF As Color

        Select Case UCase(d)
            Case "SHOW"
                ' The close button's caption acts as the run flag: when it already reads the
                ' cancel text, a run is active and SHOW stops it.
                If CloseButton.Text = Language.cancel_wizard Then
                    JJ = 0
                    _macroState.Completed = 0
                    If _macroState.Loaded = 1 Then
                        ' Must run before PreviousStep is zeroed below, so the highlighted grid row
                        ' is the one for the current step.
                        Evaluator.HighlightField(_macroState.Groups(_macroState.PreviousStep).ItemValue, _macroState.DefaultBackColor, oldColor, Records, Me)
                    End If
                    ' Resetting the group and the step makes the next start begin again from group
                    ' 0.
                    _macroState.CurrentGroup = 0
                    _macroState.DefaultBackColor = Nothing
                    _macroState.PreviousStep = 0

                    CloseButton.Text = StringTable5.GetResourceId(103957)
                    CloseButton.Image = ScreenLayoutHelper.ResizeImage(ImageResources.GuideMe, 1, True)
                    GreenButton.BackColor = Color.Transparent
                    GreenButton.ForeColor = Color.White
                    ' backOFF is never assigned, so it holds the default Color and clears the
                    ' focus colour these items get while a step is held.
                    PrintMenuItem.BackColor = backOFF
                    ExportMenuItem.BackColor = backOFF
                    ApplyButton.Enabled = False
                    CancelButton.Enabled = False

                    Menu_Help_GuideMe_Start.Text = Language.guide_me_menu
                    Menu_Help_GuideMe_Start.Image = ScreenLayoutHelper.ResizeImage(ImageResources.GuideMe, 1, True)
                    Menu_Help_GuideMe_Forward.Enabled = False
                    Menu_Help_GuideMe_Backward.Enabled = False
                    ' Stopping leaves here, so the stop neither loads items nor moves to another
                    ' field.
                    Exit Sub
                Else
                    JJ = 1
                    ApplyButton.Enabled = True
                    CloseButton.Text = Language.cancel_wizard
                    CloseButton.Image = ScreenLayoutHelper.ResizeImage(ImageResources.GuideMe_Stop, 1, True)
                    Menu_Help_GuideMe_Forward.Enabled = True
                    Menu_Help_GuideMe_Start.Text = Language.guide_me_stop_menu
                    Menu_Help_GuideMe_Start.Image = ScreenLayoutHelper.ResizeImage(ImageResources.GuideMe_Stop, 1, True)
                End If
            Case "NEXT"
                Select Case _macroState.CurrentGroup
                    ' Back stays disabled while CurrentGroup is 0 or below.
                    Case Is <= 0
                        CancelButton.Enabled = False
                        Menu_Help_GuideMe_Backward.Enabled = False
                    Case Else
                        CancelButton.Enabled = True
                        Menu_Help_GuideMe_Backward.Enabled = True
                End Select
                JJ = 1
            Case "PREVIOUS"
                Select Case _macroState.CurrentGroup
                    ' When stepping back, Back is disabled from CurrentGroup 2 down, not 0.
                    Case Is <= 2
                        CancelButton.Enabled = False
                        Menu_Help_GuideMe_Backward.Enabled = False
                    Case Else
                        CancelButton.Enabled = True
                        Menu_Help_GuideMe_Backward.Enabled = True
                End Select
                JJ = 2
        End Select

        ' Panel items load lazily on the first navigation. If Loaded is still 0 afterwards, the
        ' method ends with the button states already set above.
        If _macroState.Loaded = 0 Then
            Evaluator.LoadPanelItems(Me, _macroState)
        End If

        If _macroState.Loaded = 0 Then Exit Sub

        Evaluator.NavigateFields(JJ, _macroState, Records, Me)

        ' Completed 1 pauses at the current field. Apply and Forward are disabled and focus moves
        ' to the green button until the hold is cleared.
        If _macroState.Completed = 1 Then
            ApplyButton.Enabled = False
            GreenButton.ForeColor = Color.Yellow
            PrintMenuItem.BackColor = _macroState.FocusBackColor
            ExportMenuItem.BackColor = _macroState.FocusBackColor
            Menu_Help_GuideMe_Forward.Enabled = False
            GreenButton.Focus()
            If _macroState.Loaded = 1 Then
                Evaluator.HighlightField(_macroState.Groups(_macroState.PreviousStep).ItemValue, _macroState.DefaultBackColor, oldColor, Records, Me)
            End If
        Else
            ' Without a hold, the colours and the Apply and Forward states set during a hold are
            ' undone.
            GreenButton.ForeColor = Color.White
            PrintMenuItem.BackColor = backOFF
            ExportMenuItem.BackColor = backOFF
            ApplyButton.Enabled = True
            Menu_Help_GuideMe_Forward.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Saves the grid and all records to the project file and reports the result in the notes box.
    ''' </summary>
    Public Sub MacroSaveTemplate()
        Dim tI0 As Integer

        AppGlobals.WarningCount = 1
        ' For example, an OpenPath of C:\p and a ProjectName of " demo " give C:\p\demo, because
        ' Trim strips the spaces.
        tfilename = System.IO.Path.Combine(AppGlobals.ColorSettings.OpenPath, Trim(AppGlobals.ColorSettings.ProjectName))
        ' The grid is captured into its field first, as the File menu's save does.
        TakeSheetIntoRecord()
        ScriptRunner.SendChunks(tI0, 2, tfilename, NumFields, Records, ProcIdNum)
        ' Only a status of 1 reports success. Any other value is shown as a failed save.
        If (tI0 = 1) Then
            RichTextFormatter.SetFormattedText(RichTextBox_Notes, "saved as " + System.IO.Path.GetFileName(tfilename))
        Else
            RichTextFormatter.SetFormattedText(RichTextBox_Notes, "The file " + tfilename + " could not be saved (it may be open)")
        End If
    End Sub

    Public Sub LoadMacro()
        ' A nonzero error count blocks the load, and Records is left unchanged.
        If AppGlobals.ErrorCount <> 0 Then Exit Sub
        ' The warning count is cleared on load, whereas a save sets it to 1.
        AppGlobals.WarningCount = 0
        tfilename = AppGlobals.ColorSettings.Full
        ' The records must be loaded before DisplayFields runs, or the form shows the old data.
        ScriptRunner.LoadRecords(tfilename, NumFields, ProcIdNum, Records)
        Call ScriptRunner.DisplayFields(Records, NumFields, Me)
        RichTextFormatter.SetFormattedText(RichTextBox_Notes, "Opening " + tfilename + " ...")
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    Public Sub PanelResetStuff()
        If AppGlobals.ErrorCount <> 0 Then Exit Sub
        ' Rebuilds Records from Spreadsheet, then redraws the fields from the new records.
        Call ScriptRunner.InitializeRecords(Records, NumFields, Spreadsheet)
        Call ScriptRunner.DisplayFields(Records, NumFields, Me)
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    Public Sub MacroOptionUpdate()
        Dim tI As Integer
        Dim tJ As Integer

        tI = AppGlobals.ColorSettings.CurrentField
        ' Field numbers run from 1 to NumFields. For example, 0 or NumFields+1 returns without
        ' changing anything.
        If tI < 1 Or tI > NumFields Then Exit Sub
        For tJ = 1 To AppGlobals.ColorSettings.NumOptions
            ' Source options are 1-based and target options are 0-based, so option 3 goes to
            ' Values(2). If NumOptions is 0, only the labels refresh.
            Records(tI).Values(tJ - 1) = AppGlobals.ColorSettings.OptionButton(tJ)
        Next
        ' The redraw runs even when no options were copied.
        Call ScriptRunner.DisplayFields(Records, NumFields, Me)
        ' A data sheet set by the step is shown in the grid, which the saves and the close take back into the field.
        If tI = CurrentIndex Then ShowSheetOfRecord()
    End Sub
End Class
End Namespace
