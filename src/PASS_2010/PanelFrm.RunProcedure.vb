' Runs the calculation procedure chosen on this panel form, but only after the licence state in
' AppGlobals.PageLayoutSettings allows it. On an allowed licence it resets the Guide Me step
' state, swaps the green run button for the red one and disables the other open panel forms. It
' then logs and lays out the procedure and passes ProcIdNum, Records and this form to the module
' mapped to that number. StopFlag and AppGlobals.ErrorCount act together as a run lock, and nested
' Try/Finally blocks release it even when a handler throws. Without an allowed licence it shows a
' message for the licence stage and opens the registration dialog.
Imports Charting

Namespace PASS_2010
Partial Public NotInheritable Class PanelFrm
    Inherits Form

    ''' <summary>
    ''' Entry point for running the selected procedure. It takes no arguments and reads everything
    ''' from form fields (ProcIdNum, Records, StopFlag, _macroState) and from AppGlobals, so those
    ''' must be set up before it is called.
    ''' </summary>
    Public Sub RunProcedure()
        Dim I As Integer
        Dim DefColor As Color
        Dim NewColor As Color

        ' VB's Or evaluates both operands, so LicenseStage is read even when IsRegistered is
        ' already true. Either condition alone is enough to run; any other stage falls to the Else
        ' branch.
        If AppGlobals.PageLayoutSettings.IsRegistered Or AppGlobals.PageLayoutSettings.LicenseStage = ProcessStates.ViewMode2.Active Then
            ' Clears the Guide Me completion marker before every run, so a run always starts with
            ' no steps counted as done.
            _macroState.Completed = 0
            ' Once Guide Me's steps are loaded, its last field gets its colour back before PreviousStep
            ' and DefaultBackColor are reset below, because HighlightField reads both. Reversing the
            ' order would evaluate entry 0 with no saved colour.
            If _macroState.Loaded = 1 Then
                ' PreviousStep indexes Groups, so it must still hold the last step here. The item
                ' at that index is what HighlightField acts on, together with the saved colour,
                ' DefColor, Records and this form.
                Evaluator.HighlightField(_macroState.Groups(_macroState.PreviousStep).ItemValue, _macroState.DefaultBackColor, DefColor, Records, Me)
            End If
            ' Puts the Guide Me walk back at its first group, saved colour and step. The next
            ' Guide Me session then starts fresh whatever step the user had reached.
            _macroState.CurrentGroup = 0
            _macroState.DefaultBackColor = Nothing
            _macroState.PreviousStep = 0
            ' Resets the run-button styling before the lock below decides whether this call
            ' actually runs.
            GreenButton.ForeColor = Color.White
            ' NewColor is never assigned in this method, so both menu items get the default Color
            ' structure value.
            PrintMenuItem.BackColor = NewColor
            ExportMenuItem.BackColor = NewColor
            ' The caption comes from the resource string table by numeric id, and the Guide Me
            ' image is resized at scale 1.0.
            CloseButton.Text = StringTable5.GetResourceId(103957)
            CloseButton.Image = ScreenLayoutHelper.ResizeImage(ImageResources.GuideMe, 1.0, True)
            ' Apply and Cancel are disabled for the run, and nothing in this method turns them
            ' back on.
            ApplyButton.Enabled = False
            CancelButton.Enabled = False
            ' Both the active output form and the main output form are flagged as having a
            ' procedure in progress before page settings are applied to the active one.
            AppGlobals.ActiveOutputForm.ProcNotRunning = False
            AppGlobals.OutputForm.ProcNotRunning = False
            ReportWriter.ApplyPageSettings(AppGlobals.ActiveOutputForm)
            ' This Finally restores the run and stop buttons, the menu items and StopFlag on every
            ' path through the block. That includes the re-entry path and any exception from the
            ' dispatch below.
            Try
            ' StopFlag is True only while a run is inside this block. A call arriving then, for
            ' example through the DoEvents calls below, only sets ErrorCount to 2, and its own
            ' Finally still resets StopFlag and the buttons.
            If StopFlag Then
                AppGlobals.ErrorCount = 2
            Else
                ' Claiming the lock before any DoEvents matters: a click processed during DoEvents
                ' then sees StopFlag set and takes the branch above instead of starting a second
                ' run.
                StopFlag = True
                GreenButton.Visible = False
                RedButton.Visible = True
                PrintMenuItem.Visible = False
                FirstMenuItem.Visible = True
                ' Pumps pending window messages so the button and menu swap paints before the long
                ' computation holds the UI thread.
                System.Windows.Forms.Application.DoEvents()
                ' The wait cursor is set here but not restored in this method.
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                ' Work is dispatched only from state 0. The value 1 marks a run in progress, and
                ' the inner Finally puts it back to 0 when the run ends.
                If AppGlobals.ErrorCount = 0 Then  ' if 0 then turn it on
                    AppGlobals.ErrorCount = 1
                    System.Windows.Forms.Application.DoEvents()   ' allow "HotKeys" to work
                    ' Locks out every other panel form the user has entered while this procedure
                    ' runs. For example, with ProcIdNum 40 and RegionRecords(12).Entered = 1,
                    ' PanelForms(12) is disabled, while panel 40 itself is left alone.
                    For I = 1 To AppGlobals.MaxRecords
                        If AppGlobals.RegionRecords(I).Entered <> 0 Then
                            If ProcIdNum <> I Then
                                Select Case I
                                    ' These panel indices are exempt and keep their enabled state
                                    ' during a run. The restore loop below uses the matching list
                                    ' so it does not touch them either.
                                    Case 72, 75, 137, 138, 144, 305
                                    Case Else
                                        AppGlobals.PanelForms(I).Enabled = False
                                End Select
                            End If
                        End If
                    Next
                    ' The current procedure number is recorded globally, written to the log and
                    ' used to rebuild the panel layout, in that order, before its handler runs.
                    AppGlobals.ValueCount = ProcIdNum
                    MacroRunner.WriteLogEntry(ProcIdNum)
                    PanelLayout.RebuildLayout(ProcIdNum)

                    ' The dispatch sits in a Try block. An exception from a handler still runs the
                    ' unlock loop and resets ErrorCount, and the buttons and StopFlag are restored
                    ' before the exception propagates.
                    Try
                    ' Maps the procedure number to the module that computes it. Each handler
                    ' receives the number, the form's Records and this form, so shared handlers
                    ' can tell their cases apart.
                    Select Case ProcIdNum
                        Case 1 : StepOneHandler.Run(ProcIdNum, Records, Me)
                        Case 2 : StepTwoHandler.Run(ProcIdNum, Records, Me)
                        Case 3 : StepThreeHandler.Run(ProcIdNum, Records, Me)
                        Case 4 : StepFourHandler.Run(ProcIdNum, Records, Me)
                        Case 5 : StepFiveHandler.Run(ProcIdNum, Records, Me)
                        Case 6 : StepSixHandler.Run(ProcIdNum, Records, Me)
                        Case 7 : StepSevenHandler.Run(ProcIdNum, Records, Me)
                        Case 8 : StepEightHandler.Run(ProcIdNum, Records, Me)
                        Case 9 : StepNineHandler.Run(ProcIdNum, Records, Me)
                        Case 10 : StepTenHandler.Run(ProcIdNum, Records, Me)
                        Case 11 : StepElevenHandler.Run(ProcIdNum, Records, Me)
                        Case 12 : StepTwelveHandler.Run(ProcIdNum, Records, Me)
                        Case 13 : StepThirteenHandler.Run(ProcIdNum, Records, Me)
                        Case 14 : StepFourteenHandler.Run(ProcIdNum, Records, Me)
                        Case 15 : StepFifteenHandler.Run(ProcIdNum, Records, Me)
                        Case 16 : StepSixteenHandler.Run(ProcIdNum, Records, Me)
                        Case 17 : StepSeventeenHandler.Run(ProcIdNum, Records, Me)
                        Case 18 : StepEighteenHandler.Run(ProcIdNum, Records, Me)
                        Case 19 : StepNineteenHandler.Run(ProcIdNum, Records, Me)
                        Case 20 : StepTwentyHandler.Run(ProcIdNum, Records, Me)
                        Case 21 : StepTwentyOneHandler.Run(ProcIdNum, Records, Me)
                        Case 22 : StepTwentyTwoHandler.Run(ProcIdNum, Records, Me)
                        Case 23 : StepTwentyThreeHandler.Run(ProcIdNum, Records, Me)
                        Case 24 : StepTwentyFourHandler.Run(ProcIdNum, Records, Me)
                        Case 25 : StepTwentyFiveHandler.Run(ProcIdNum, Records, Me)
                        Case 26 : StepTwentySixHandler.Run(ProcIdNum, Records, Me)
                        Case 27 : StepTwentySevenHandler.Run(ProcIdNum, Records, Me)
                        Case 28 : StepTwentyEightHandler.Run(ProcIdNum, Records, Me)
                        Case 29 : StepTwentyNineHandler.Run(ProcIdNum, Records, Me)
                        Case 30 : StepThirtyHandler.Run(ProcIdNum, Records, Me)
                        Case 31 : StepThirtyOneHandler.Run(ProcIdNum, Records, Me)
                        Case 32 : StepThirtyTwoHandler.Run(ProcIdNum, Records, Me)
                        Case 33 : StepThirtyThreeHandler.Run(ProcIdNum, Records, Me)
                        Case 34 : StepThirtyFourHandler.Run(ProcIdNum, Records, Me)
                        Case 35 : StepThirtyFiveHandler.Run(ProcIdNum, Records, Me)
                        ' Several numbers share one handler here and below. The handler must
                        ' branch on the ProcIdNum it is given, for example 37 versus 39.
                        Case 36, 37, 38, 39 : StepThirtySixToThirtyNineHandler.Run(ProcIdNum, Records, Me)
                        Case 40 : TrendTestCalculator.Run(ProcIdNum, Records, Me)
                        Case 41 : BoundsCalculator.Run(ProcIdNum, Records, Me)
                        Case 42 : StepFortyTwoHandler.Run(ProcIdNum, Records, Me)
                        Case 43 : SequentialParmsHelpers.Run(ProcIdNum, Records, Me)
                        Case 44 : StepFortyFourHandler.Run(ProcIdNum, Records, Me)
                        Case 45 : StepFortyFiveHandler.Run(ProcIdNum, Records, Me)
                        ' Numbers 46 to 49 all go to ParameterHelpers, which receives the exact
                        ' number to pick its variant.
                        Case 46, 47, 48, 49 : ParameterHelpers.Run(ProcIdNum, Records, Me)
                        Case 50, 51, 52, 53 : StepFiftyToFiftyThreeHandler.Run(ProcIdNum, Records, Me)
                        Case 54, 55, 56, 57 : StepFiftyFourToFiftySevenHandler.Run(ProcIdNum, Records, Me)
                        Case 58, 59, 60, 61 : StepFiftyEightToSixtyOneHandler.Run(ProcIdNum, Records, Me)
                        Case 63 : StepSixtyThreeHandler.Run(ProcIdNum, Records, Me)
                        Case 64 : StepSixtyFourHandler.Run(ProcIdNum, Records, Me)
                        Case 66 : Labels.Run(ProcIdNum, Records, Me)
                        Case 107 : ProbabilityModule.Run(ProcIdNum, Records, Me)
                        Case 109 : ModelEvaluator.Run(ProcIdNum, Records, Me)
                        Case 110 : ProbabilityBounds.Run(ProcIdNum, Records, Me)
                        Case 111 : ProportionMath2.Run(ProcIdNum, Records, Me)
                        Case 112 : ProportionMath.Run(ProcIdNum, Records, Me)
                        Case 113 : ExactTestMath2.Run(ProcIdNum, Records, Me)
                        Case 114 : EquivalenceMath.Run(ProcIdNum, Records, Me)
                        Case 115 : PassageCalculator.Run(ProcIdNum, Records, Me)
                        Case 116 : TwoPropCalc.Run(ProcIdNum, Records, Me)
                        Case 117 : OneWayPassCalc.Run(ProcIdNum, Records, Me)
                        Case 118 : BioMeanCalc.Run(ProcIdNum, Records, Me)
                        Case 119 : LogRankStatistics.Run(ProcIdNum, Records, Me)
                        Case 120 : CorrelationMath.Run(ProcIdNum, Records, Me)
                        Case 121 : FisherMath.Run(ProcIdNum, Records, Me)
                        Case 122 : PowerCalculator5.Run(ProcIdNum, Records, Me)
                        Case 123 : LogisticPowerCalculator.Run(ProcIdNum, Records, Me)
                        Case 124 : SimulationMethods.Run(ProcIdNum, Records, Me)
                        Case 125 : StepOneTwoFiveHandler.Run(ProcIdNum, Records, Me)
                        Case 126 : SummaryWriter.Run(ProcIdNum, Records, Me)
                        Case 127 : BivariateMath.Run(ProcIdNum, Records, Me)
                        Case 128 : PassPropertyCalculator.Run(ProcIdNum, Records, Me)
                        Case 129 : PropensityModule.Run(ProcIdNum, Records, Me)
                        Case 130 : PowerSimulator.Run(ProcIdNum, Records, Me)
                        Case 131 : ExactTestMath.Run(ProcIdNum, Records, Me)
                        Case 132 : PowerSolver.Run(ProcIdNum, Records, Me)
                        Case 133 : LogRankPowerCalculator.Run(ProcIdNum, Records, Me)
                        Case 134 : SampleSizeSearch.Run(ProcIdNum, Records, Me)
                        Case 135 : SampleSizeCalculator.Run(ProcIdNum, Records, Me)
                        Case 139 : StateCopyHelpers.Run(ProcIdNum, Records, Me)
                        Case 140 : PopulationStateSetup.Run(ProcIdNum, Records, Me)
                        Case 141 : SingleGroupStateSetup.Run(ProcIdNum, Records, Me)
                        Case 142 : PowerSimulation.Run(ProcIdNum, Records, Me)
                        Case 143 : SimulationKernels.Run(ProcIdNum, Records, Me)
                        Case 145, 146, 147 : StepOneFourFiveToFourSevenHandler.Run(ProcIdNum, Records, Me)
                        Case 148 : StepOneFourEightHandler.Run(ProcIdNum, Records, Me)
                        Case 149 : StepOneFourNineHandler.Run(ProcIdNum, Records, Me)
                        Case 150 : StepOneFiveOhHandler.Run(ProcIdNum, Records, Me)
                        Case 151 : StepOneFiveOneHandler.Run(ProcIdNum, Records, Me)
                        Case 152 : StepOneFiveTwoHandler.Run(ProcIdNum, Records, Me)
                        Case 153 : StepOneFiveThreeHandler.Run(ProcIdNum, Records, Me)
                        Case 154 : StepOneFiveFourHandler.Run(ProcIdNum, Records, Me)
                        Case 155 : StepOneFiveFiveHandler.Run(ProcIdNum, Records, Me)
                        Case 157 : ReportWriter2.Run(ProcIdNum, Records, Me)
                        Case 158 : RocMath.Run(ProcIdNum, Records, Me)
                        Case 159 : RocSolver.Run(ProcIdNum, Records, Me)
                        Case 160 : PowerMath.Run(ProcIdNum, Records, Me)
                        Case 161 : LogisticModule.Run(ProcIdNum, Records, Me)
                        Case 162 : Calculations.Run(ProcIdNum, Records, Me)
                        Case 163 : PassLogRegSolver.Run(ProcIdNum, Records, Me)
                        Case 164 : StateLoader.Run(ProcIdNum, Records, Me)
                        Case 165 : StepCalculator.Run(ProcIdNum, Records, Me)
                        Case 166 : StepOneSixSixHandler.Run(ProcIdNum, Records, Me)
                        Case 167 : StepOneSixSevenHandler.Run(ProcIdNum, Records, Me)
                        Case 168 : StepOneSixEightHandler.Run(ProcIdNum, Records, Me)
                        Case 169 : StepOneSixNineHandler.Run(ProcIdNum, Records, Me)
                        Case 181 : DiagnosticStatistics.Run(ProcIdNum, Records, Me)
                        Case 182 : PowerCalculator4.Run(ProcIdNum, Records, Me)
                        Case 183 : PowerCalculator3.Run(ProcIdNum, Records, Me)
                        Case 184 : CategoryPowerCalc.Run(ProcIdNum, Records, Me)
                        Case 185 : CriticalValueTables.Run(ProcIdNum, Records, Me)
                        Case 186 : PoissonPowerCalculator.Run(ProcIdNum, Records, Me)
                        Case 187 : Poisson1Sizing.Run(ProcIdNum, Records, Me)
                        ' In these grouped cases the numbers are not contiguous: 188 is grouped
                        ' with 208 to 210, not with 189.
                        Case 188, 208, 209, 210 : StepOneEightEightHandler.Run(ProcIdNum, Records, Me)
                        Case 189, 211, 212, 213 : StepOneEightNineHandler.Run(ProcIdNum, Records, Me)
                        Case 190, 214, 215, 216 : StepOneNineOhHandler.Run(ProcIdNum, Records, Me)
                        Case 191, 220, 221, 222 : TitleBuilder.Run(ProcIdNum, Records, Me)
                        Case 192, 217, 218, 219 : StepOneNineTwoHandler.Run(ProcIdNum, Records, Me)
                        Case 193, 223, 224, 225 : StepOneNineThreeHandler.Run(ProcIdNum, Records, Me)
                        Case 194, 226, 227, 228 : StepOneNineFourHandler.Run(ProcIdNum, Records, Me)
                        ' Groups from 195 onward have three members rather than four.
                        Case 195, 229, 230 : StepOneNineFiveHandler.Run(ProcIdNum, Records, Me)
                        Case 196, 231, 232 : StepOneNineSixHandler.Run(ProcIdNum, Records, Me)
                        Case 197, 233, 234 : StepOneNineSevenHandler.Run(ProcIdNum, Records, Me)
                        Case 198 : StepOneNineEightHandler.Run(ProcIdNum, Records, Me)
                        Case 199 : ModelTextParser.Run(ProcIdNum, Records, Me)
                        Case 200 : CorrelatedSampler.Run(ProcIdNum, Records, Me)
                        Case 201 : StepTwoOhOneHandler.Run(ProcIdNum, Records, Me)
                        Case 202 : StepTwoOhTwoHandler.Run(ProcIdNum, Records, Me)
                        Case 203 : StepTwoOhThreeHandler.Run(ProcIdNum, Records, Me)
                        Case 204 : StepTwoOhFourHandler.Run(ProcIdNum, Records, Me)
                        Case 205 : StepTwoOhFiveHandler.Run(ProcIdNum, Records, Me)
                        Case 206 : StepTwoOhSixHandler.Run(ProcIdNum, Records, Me)
                        Case 207 : StepTwoOhSevenHandler.Run(ProcIdNum, Records, Me)
                        Case 235, 236, 237, 238 : StepTwoThreeFiveToTwoThreeEightHandler.Run(ProcIdNum, Records, Me)
                        Case 239, 240 : StepTwoThreeNineToFourOhHandler.Run(ProcIdNum, Records, Me)
                        Case 241 : StepTwoFourOneHandler.Run(ProcIdNum, Records, Me)
                        Case 242 : StepTwoFourTwoHandler.Run(ProcIdNum, Records, Me)
                        Case 243 : StepTwoFourThreeHandler.Run(ProcIdNum, Records, Me)
                        Case 244 : StepTwoFourFourHandler.Run(ProcIdNum, Records, Me)
                        Case 245 : StepTwoFourFiveHandler.Run(ProcIdNum, Records, Me)
                        Case 246 : StepTwoFourSixHandler.Run(ProcIdNum, Records, Me)
                        Case 247 : EquivalenceLimitsCalculator.Run(ProcIdNum, Records, Me)
                        Case 248 : TestTypeCalculator.Run(ProcIdNum, Records, Me)
                        Case 249 : RatioLimitCalculator.Run(ProcIdNum, Records, Me)
                        Case 250 : StepTwoFiveOhHandler.Run(ProcIdNum, Records, Me)
                        Case 251 : StepTwoFiveOneHandler.Run(ProcIdNum, Records, Me)
                        Case 252 : StepTwoFiveTwoHandler.Run(ProcIdNum, Records, Me)
                        Case 253 : StepTwoFiveThreeHandler.Run(ProcIdNum, Records, Me)
                        Case 254 : StepTwoFiveFourHandler.Run(ProcIdNum, Records, Me)
                        Case 255 : StepTwoFiveFiveHandler.Run(ProcIdNum, Records, Me)
                        Case 256 : StepTwoFiveSixHandler.Run(ProcIdNum, Records, Me)
                        Case 257 : StepTwoFiveSevenHandler.Run(ProcIdNum, Records, Me)
                        Case 258 : StepTwoFiveEightHandler.Run(ProcIdNum, Records, Me)
                        Case 259 : StepTwoFiveNineHandler.Run(ProcIdNum, Records, Me)
                        Case 288 : StepTwoEightEightHandler.Run(ProcIdNum, Records, Me)
                        Case 289 : StepTwoEightNineHandler.Run(ProcIdNum, Records, Me)
                        ' Procedure 290 and any number not listed fall through with no work done.
                        ' They still go through the panel lock, the unlock and the ErrorCount
                        ' reset.
                        Case 290
                        Case 291 : SeriesTrimmer.Run(ProcIdNum, Records, Me)
                        Case 292 : PassMatSingleStageMath.Run(ProcIdNum, Records, Me)
                        Case 293 : PassMatTwoStageMath.Run(ProcIdNum, Records, Me)
                        Case 295 : TadBoundsModule.Run(ProcIdNum, Records, Me)
                        Case 296 : TadBoundsAltModule.Run(ProcIdNum, Records, Me)
                        ' Unknown numbers are accepted silently; no error is raised for them.
                        Case Else
                    End Select
                    Finally

                    ' Mirrors the lock loop above and re-enables every entered panel form except
                    ' the current one and the exempt indices. It sits in Finally, so the panels
                    ' come back even if the handler throws.
                    For I = 1 To AppGlobals.MaxRecords
                        If AppGlobals.RegionRecords(I).Entered <> 0 Then
                            If ProcIdNum <> I Then
                                Select Case I
                                    Case 72, 75, 137, 138, 144, 72, 305
                                    Case Else
                                        AppGlobals.PanelForms(I).Enabled = True
                                End Select
                            End If
                        End If
                    Next
                    ' Returns the run lock to idle so the next call can dispatch again.
                    AppGlobals.ErrorCount = 0
                    End Try
                End If
            End If
            Finally

            ' Shows the green button again and hides the red stop button, reversing the swap made
            ' when the run started.
            GreenButton.Visible = True
            RedButton.Visible = False
            PrintMenuItem.Visible = True
            FirstMenuItem.Visible = False
            ' Cleared last, after the buttons are restored, so a later call can enter the run
            ' branch again.
            StopFlag = False
            End Try
        Else
            ' Only these four licence stages produce a message. Any other stage that fails the
            ' check above skips the message but still opens the registration form.
            Select Case AppGlobals.PageLayoutSettings.LicenseStage
                Case ProcessStates.ViewMode2.Expired
                    ' The expiry date is stored as an OLE Automation date number.
                    ' DateTime.FromOADate converts it before it is formatted as a short date for
                    ' the message.
                    MsgBox(StringTable5.GetResourceId(136454) & AppGlobals.LastMessage & StringTable5.GetResourceId(136465) & DateTime.FromOADate(AppGlobals.PageLayoutSettings.ExpiryDate).ToShortDateString() & StringTable5.GetResourceId(136506), MsgBoxStyle.OkOnly, AppGlobals.LastMessage & StringTable5.GetResourceId(136509))
                Case ProcessStates.ViewMode2.SubscriptionExpired
                    MsgBox(StringTable5.GetResourceId(136454) & AppGlobals.LastMessage & StringTable5.GetResourceId(136562) & DateTime.FromOADate(AppGlobals.PageLayoutSettings.ExpiryDate).ToShortDateString() & StringTable5.GetResourceId(136506), MsgBoxStyle.OkOnly, AppGlobals.LastMessage & StringTable5.GetResourceId(136509))
                Case ProcessStates.ViewMode2.Invalid
                    ' For an invalid licence the message includes the selected row number instead
                    ' of a date.
                    MsgBox(StringTable5.GetResourceId(136454) & CStr(AppGlobals.SelectedRow) & StringTable5.GetResourceId(136619) & AppGlobals.LastMessage & StringTable5.GetResourceId(136650), MsgBoxStyle.OkOnly, AppGlobals.LastMessage & StringTable5.GetResourceId(136677))
                Case ProcessStates.ViewMode2.Unregistered
                    ' The unregistered message carries no date, only AppGlobals.LastMessage
                    ' between two resource strings.
                    MsgBox(StringTable5.GetResourceId(136726) & AppGlobals.LastMessage & StringTable5.GetResourceId(136506), MsgBoxStyle.OkOnly, AppGlobals.LastMessage & StringTable5.GetResourceId(136821))
            End Select

            ' The registration form is centred over this panel form before being shown modally.
            ' ShowDialogAndDispose blocks until the user closes it.
            AppHelpers.PositionForm(AppHelpers.FormPlacement.CenterParent, Me, My.Forms.RegistrationFrm)
            My.Forms.RegistrationFrm.ShowDialogAndDispose()
        End If

    End Sub
End Class
End Namespace
