Imports Charting

' The tool calculators, opened as the Tools menu opens them (shown, so their Load sets them up) and driven
' through their own boxes and grids: each value typed raises the recalculation the form joins to it.
Public Class ToolTests
    Inherits WithOwnFolder

    ' The scale the program's start sets on a 120 dpi screen; the forms' Load scales their images by it.
    Public Sub New()
        AppGlobals.AnalysisData.ScaleFactorX = 1
        AppGlobals.AnalysisData.ScaleFactorY = 1
        ' The precision the start reads into MaxValue, which the distributions' series and iterations stop at.
        ' Another class's LoadSettings leaves the hidden default's digits (about 1949) there, which stops them at once.
        AppGlobals.MaxValue = 0.000000000001
        ' The help text a page shows for the control entered, and a numeric tooltip, are looked up in the help tables.
        EmptyHelpTables()
        ' The results' number formats are hidden texts that another class's InitializeTables may have
        ' set; the general format stands in, so the values can be read.
        Array.Clear(AppGlobals.LabelsA, 0, AppGlobals.LabelsA.Length)
    End Sub

    ' Normal distribution (the table's type 8), mean 100 and SD 15: X = 129.4 is Z = 1.96, and
    ' Pr(X <= 129.4) = 0.9750021048517795.
    <Fact>
    Public Sub ProbabilityCalculatorGivesTheNormalCdf()
        AppGlobals.ProbIndex = 8
        Using f As New PASS_2010.ProbCalcFrm
            f.Show()
            f.TextBoxNC7.Text = "100"
            f.TextBoxNC10.Text = "15"
            f.TextBoxNC6.Text = "129.4"
            Assert.Equal(1.96, CDbl(f.InputTextBox.Text), 10)
            Assert.Equal(0.9750021048517795, CDbl(f.ValueTextBox.Text), 9)
            Assert.Equal(0.0249978951482205, CDbl(f.DescriptionTextBox.Text), 9)
            ' A standard deviation that is not positive leaves the results blank.
            f.TextBoxNC10.Text = "0"
            Assert.Equal("", f.ValueTextBox.Text)
        End Using
    End Sub

    ' Normal far tail (type 8), mean 0 and SD 1: Pr(X <= -6.9) = 2.60012696563817E-12. From |Z| = 6.2 the
    ' tail comes from ComputeTailProbabilities' fits, of which the one for 5 to 50 holds here.
    <Fact>
    Public Sub ProbabilityCalculatorGivesTheNormalFarTail()
        AppGlobals.ProbIndex = 8
        Using f As New PASS_2010.ProbCalcFrm
            f.Show()
            f.TextBoxNC7.Text = "0"
            f.TextBoxNC10.Text = "1"
            f.TextBoxNC6.Text = "-6.9"
            Assert.InRange(CDbl(f.ValueTextBox.Text), 2.5998E-12, 2.6004E-12)
        End Using
    End Sub

    ' Binomial inverse (type 2), 1000000 trials at 1E-06: Pr(X <= x) = 1 holds exactly only at x = N,
    ' though in double precision it rounds to 1 from x = 18 on.
    <Fact>
    Public Sub ProbabilityCalculatorsBinomialInverseOfOneIsAllTrials()
        AppGlobals.ProbIndex = 2
        Using f As New PASS_2010.ProbCalcFrm
            f.Show()
            f.RadioButtonNC15.Checked = True
            f.TextBoxNC7.Text = "1000000"
            f.TextBoxNC10.Text = "0.000001"
            f.TextBoxNC6.Text = "1"
            Assert.Equal("1000000", f.InputTextBox.Text)
            Assert.Equal("0", f.ValueTextBox.Text)
        End Using
    End Sub

    ' Binomial (type 2), 20 trials at 0.9: the lower tail keeps its digits far below 1, Pr(X <= 1) = 0.1^20 +
    ' 20 * 0.9 * 0.1^19 = 1.81E-18, and the inverse of 1E-21, below Pr(X <= 0) = 1E-20, is no successes.
    <Fact>
    Public Sub ProbabilityCalculatorsBinomialLowerTailFarBelowOne()
        AppGlobals.ProbIndex = 2
        Using f As New PASS_2010.ProbCalcFrm
            f.Show()
            f.TextBoxNC7.Text = "20"
            f.TextBoxNC10.Text = "0.9"
            f.TextBoxNC6.Text = "1"
            Assert.Equal(1.81E-18, CDbl(f.ValueTextBox.Text), 1.0E-30)
            f.RadioButtonNC15.Checked = True
            f.TextBoxNC6.Text = "1E-21"
            Assert.Equal("0", f.InputTextBox.Text)
        End Using
    End Sub

    ' Binomial (type 2), 3000000 trials at 0.5: Pr(X <= 1500000) = 0.5 + P(X = 1500000) / 2 = 0.50023033. The
    ' incomplete beta series' terms fall off over some 8 standard deviations (6952 steps) from the mean, and its
    ' 2000-step cap cut them short: 0.51064.
    <Fact>
    Public Sub ProbabilityCalculatorsBinomialOfMillionsOfTrialsSumsTheWholeSeries()
        AppGlobals.ProbIndex = 2
        Using f As New PASS_2010.ProbCalcFrm
            f.Show()
            f.TextBoxNC7.Text = "3000000"
            f.TextBoxNC10.Text = "0.5"
            f.TextBoxNC6.Text = "1500000"
            Assert.Equal(0.5002303, CDbl(f.ValueTextBox.Text), 7)
        End Using
    End Sub

    ' Gamma (type 7), shape 100000, scale 1: Pr(X <= 100000) = 0.5004205221 (the regularized incomplete gamma in high
    ' precision). The series' terms fall off over some 8 standard deviations (2500 terms) from the mean, and its
    ' 1000-term cap cut them short: 0.49963.
    <Fact>
    Public Sub ProbabilityCalculatorsGammaOfLargeShapeSumsTheWholeSeries()
        AppGlobals.ProbIndex = 7
        Using f As New PASS_2010.ProbCalcFrm
            f.Show()
            f.TextBoxNC7.Text = "100000"
            f.TextBoxNC10.Text = "1"
            f.TextBoxNC6.Text = "100000"
            Assert.Equal(0.5004205, CDbl(f.InputTextBox.Text), 7)
        End Using
    End Sub

    ' Beta (type 1), shapes 5 and 5, noncentrality 1: Pr(X <= 1E-08) = 7.6423E-39 (the Poisson mixture of
    ' I_x(5 + j, 5) summed in high precision). The central term, cut to 0 where its prefactor fell below exp(-80)
    ' (about 1.8E-35), less the step gx, which was not cut, went negative, and its log made both results NaN.
    <Fact>
    Public Sub ProbabilityCalculatorsNoncentralBetaFarLowerTail()
        AppGlobals.ProbIndex = 1
        Using f As New PASS_2010.ProbCalcFrm
            f.Show()
            f.TextBoxNC7.Text = "5"
            f.TextBoxNC10.Text = "5"
            f.TextBoxNC8.Text = "1"
            f.TextBoxNC6.Text = "1E-08"
            Assert.Equal(7.6423E-39, CDbl(f.InputTextBox.Text), 1.0E-42)
        End Using
    End Sub

    ' Correlation inverse (type 5), 20 pairs, population correlation 0: Pr(R <= r) = 0.999999999999 at r = 0.9694
    ' (t = 16.753 on 18 df). The probability lies within the precision (1E-12) of the 1 the bisection's value starts
    ' at, so its loop ran no step and showed r = 0, where Pr(R <= r) is 0.5.
    <Fact>
    Public Sub ProbabilityCalculatorsCorrelationInverseNextToOne()
        AppGlobals.ProbIndex = 5
        Using f As New PASS_2010.ProbCalcFrm
            f.Show()
            f.RadioButtonNC15.Checked = True
            f.TextBoxNC7.Text = "20"
            f.TextBoxNC10.Text = "0"
            f.TextBoxNC6.Text = "0.999999999999"
            Assert.Equal(0.9694, CDbl(f.InputTextBox.Text), 2)
        End Using
    End Sub

    ' Correlation (type 5), 400 pairs, population correlation 0.97: Pr(R <= 0.97) = 0.490298512 (the exact density
    ' integrated in high precision). The series' terms peak near term 6000, so its 2000-term cap cut it off
    ' before the peak and showed 2.98E-09.
    <Fact>
    Public Sub ProbabilityCalculatorsCorrelationNearOneSumsPastThePeak()
        AppGlobals.ProbIndex = 5
        Using f As New PASS_2010.ProbCalcFrm
            f.Show()
            f.TextBoxNC7.Text = "400"
            f.TextBoxNC10.Text = "0.97"
            f.TextBoxNC6.Text = "0.97"
            Assert.Equal(0.490298512, CDbl(f.InputTextBox.Text), 8)
        End Using
    End Sub

    ' t inverse (type 9), 1 df, noncentrality 5: Pr(T <= t) = 0.999 at t = 3989.42168 (the noncentral t integrated in
    ' high precision). The search for a bracket steps up by 2 from 3, and its 1993 probes used the 1000 evaluations
    ' the bisection had, so the bracket's end, 3991, was shown.
    <Fact>
    Public Sub ProbabilityCalculatorsNoncentralTInverseBisectsAFarBracket()
        AppGlobals.ProbIndex = 9
        Using f As New PASS_2010.ProbCalcFrm
            f.Show()
            f.RadioButtonNC15.Checked = True
            f.TextBoxNC7.Text = "1"
            f.TextBoxNC10.Text = "5"
            f.TextBoxNC6.Text = "0.999"
            Assert.Equal(3989.4217, CDbl(f.InputTextBox.Text), 3)
        End Using
    End Sub

    ' Chi-square inverse (type 4), noncentrality 100000: the distribution function's 30000 Poisson terms stay
    ' below the weights' bulk and give 0 at every x, so the search for an upper bracket stops at the quantile's
    ' 2000 steps, as the central quantile's search does, and the window answers. The form runs on a thread of
    ' its own, so a search that never ends fails the test after a minute.
    <Fact>
    Public Sub ProbabilityCalculatorsNoncentralChiSquareInverseEnds()
        AppGlobals.ProbIndex = 4
        Dim shown As String = Nothing
        Dim failure As Exception = Nothing
        Dim calculator As New Threading.Thread(
            Sub()
                Try
                    Using f As New PASS_2010.ProbCalcFrm
                        f.Show()
                        f.RadioButtonNC15.Checked = True
                        f.TextBoxNC10.Text = "100000"
                        shown = f.InputTextBox.Text
                    End Using
                Catch ex As Exception
                    failure = ex
                End Try
            End Sub)
        calculator.IsBackground = True
        calculator.Start()
        Assert.True(calculator.Join(60000), "the inverse did not end")
        If failure IsNot Nothing Then Throw failure
        Assert.True(IsNumeric(shown), shown)
    End Sub

    ' S distribution (type 16), median 0, rate 1. G 1.5, H 3: below the median, with G above 1 the lower tail is
    ' unbounded, and Pr(X <= -2) = 0.20230314856 (the integral of dx/dF = 1 / (F^1.5 - F^3) from F = 0.5). G 1, H 2,
    ' the logistic: Pr(X <= 11) = 0.9999833; x = 12 lies above the 0.99999 quantile (11.51), where
    ' ComputePowerLawIntegral holds, so the root search has no bracket and the boxes stay empty (they showed its
    ' no-result value, -1.7E+308 and 1.7E+308).
    <Fact>
    Public Sub ProbabilityCalculatorsSDistribution()
        AppGlobals.ProbIndex = 16
        Using f As New PASS_2010.ProbCalcFrm
            f.Show()
            f.TextBoxNC7.Text = "0"
            f.TextBoxNC10.Text = "1"
            f.TextBoxNC8.Text = "1.5"
            f.TextBoxNC9.Text = "3"
            f.TextBoxNC6.Text = "-2"
            Assert.Equal(0.20230314856, CDbl(f.InputTextBox.Text), 8)
            f.TextBoxNC8.Text = "1"
            f.TextBoxNC9.Text = "2"
            f.TextBoxNC6.Text = "11"
            Assert.Equal(0.9999833, CDbl(f.InputTextBox.Text), 7)
            f.TextBoxNC6.Text = "12"
            Assert.Equal("", f.InputTextBox.Text)
            Assert.Equal("", f.ValueTextBox.Text)
        End Using
    End Sub

    ' Studentized range inverse (type 14), 5 degrees of freedom and 20 groups: Pr(Q <= q) = 0.999 at q = 19.50. The
    ' search starts from AS 190.2's first guess, whose degrees-of-freedom term is (t^3 + t) / (4 df).
    <Fact>
    Public Sub ProbabilityCalculatorsStudentizedRangeInverseInTheFarTail()
        AppGlobals.ProbIndex = 14
        Using f As New PASS_2010.ProbCalcFrm
            f.Show()
            f.RadioButtonNC15.Checked = True
            f.TextBoxNC7.Text = "5"
            f.TextBoxNC10.Text = "20"
            f.TextBoxNC6.Text = "0.999"
            Assert.Equal(19.5, CDbl(f.InputTextBox.Text), 1)
        End Using
    End Sub

    ' The inverses whose search starts at x = 1 and halves x downward give 0 for probability 0, as the central
    ' chi-square's does: Gamma (type 7), shape 2, scale 1 showed 2.22275874948508E-162, and the noncentral chi-square
    ' (type 4), 5 df, noncentrality 2, 1.44265290902902E-129, where the search halved x until the distribution
    ' function underflowed.
    <Fact>
    Public Sub ProbabilityCalculatorsInversesOfZeroAreZero()
        For Each distribution As Integer In {7, 4}
            AppGlobals.ProbIndex = distribution
            Using f As New PASS_2010.ProbCalcFrm
                f.Show()
                f.RadioButtonNC15.Checked = True
                f.TextBoxNC7.Text = If(distribution = 7, "2", "5")
                f.TextBoxNC10.Text = If(distribution = 7, "1", "2")
                f.TextBoxNC6.Text = "0"
                Assert.Equal("0", f.InputTextBox.Text)
            End Using
        Next
    End Sub

    ' The calculator's default values, read from its table with a decimal point, reach the boxes in the user's culture:
    ' under de-DE the Binomial's 0.5 is 0,5, and the defaults (20 trials, x = 10) give Pr(X <= 10) = 0.588098526000978.
    <Fact>
    Public Sub ProbabilityCalculatorsDefaultsUnderADecimalCommaCulture()
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Try
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
            AppGlobals.ProbCount = 0
            AppGlobals.ProbIndex = 2
            Using f As New PASS_2010.ProbCalcFrm
                f.Show()
                Assert.Equal(0.588098526000978, CDbl(f.ValueTextBox.Text), 9)
            End Using
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
            AppGlobals.ProbCount = 0
        End Try
    End Sub

    ' Percentile method: 2.5th percentile 1 and 97.5th 4.92 give SD = 3.92 / (2 * 1.959963984540054).
    <Fact>
    Public Sub SdEstimatorTakesTheSdFromTwoPercentiles()
        Using f As New PASS_2010.SigmaFrm
            f.Show()
            f.TextBoxNc5.Text = "2.5"
            f.TextBoxNc4.Text = "1"
            f.TextBoxNc7.Text = "97.5"
            f.TextBoxNc6.Text = "4.92"
            Assert.Equal(3.92 / (2 * 1.959963984540054), CDbl(f.TextBox1.Text), 6)
            ' A percentile outside 0 to 100 leaves the estimate blank.
            f.TextBoxNc5.Text = "150"
            Assert.Equal("", f.TextBox1.Text)
        End Using
    End Sub

    ' Range method: a range of 20 over a divisor of 4 gives SD = 5; with the range cleared the estimate is left blank,
    ' as with any input that is not a number (it showed an SD of 0).
    <Fact>
    Public Sub SdEstimatorLeavesTheRangeEstimateBlankWithoutARange()
        Using f As New PASS_2010.SigmaFrm
            f.Show()
            f.TextBoxNc3.Text = "20"
            f.TextBoxNc2.Text = "4"
            Assert.Equal(5, CDbl(f.TextBoxNc1.Text), 9)
            f.TextBoxNc3.Text = ""
            Assert.Equal("", f.TextBoxNc1.Text)
        End Using
    End Sub

    ' Range method, the count option: a range of 100 over 10000 values gives SD = 100 / 7.6616, the median range of
    ' 10000 normal values (10000 df), which the studentized range's outer sum reaches only past its first 15 passes
    ' either side of ln(10000)/2: with 15 the median was 7.839 (Pr(Q <= 7.839) = 0.657) and the SD 12.757.
    <Fact>
    Public Sub SdEstimatorTakesTheMedianRangeOfTenThousandValues()
        Using f As New PASS_2010.SigmaFrm
            f.Show()
            f.RadioButtonNc2.Checked = True
            f.TextBoxNc3.Text = "100"
            f.TextBoxNc2.Text = "10000"
            Assert.Equal(100 / 7.6616, CDbl(f.TextBoxNc1.Text), 3)
        End Using
    End Sub

    ' The SD estimator's seven methods stand each on its own page, in the order of its code's calculations, with their
    ' results beside their inputs: the grid's count, mean and SD on the grid's page, the percentile method apart from
    ' the range method, the confidence level beside its limits.
    <Fact>
    Public Sub SdEstimatorShowsEachMethodOnItsOwnPage()
        Using f As New PASS_2010.SigmaFrm
            Dim items As Windows.Forms.Control() = {f.DataSpread, f.CodeTextBox, f.NameTextBox, f.PrimaryRadio, f.EntryTextBox, f.SearchTextBox2,
                f.TextBoxNc3, f.TextBoxNc1, f.TextBoxNc5, f.TextBox1, f.TextBox4, f.TextBox2, f.SearchTextBox, f.TextBox5, f.Label6,
                f.PathTextBox, f.NoteTextBox, f.ExpiryLabel}
            Dim onPage As Integer() = {0, 0, 0, 0, 1, 1, 2, 2, 3, 3, 4, 4, 5, 5, 5, 6, 6, 6}
            For index As Integer = 0 To items.Length - 1
                Assert.Same(f.MainTabControl.TabPages(onPage(index)), items(index).Parent)
            Next
        End Using
    End Sub

    ' The SD estimator's pages are picked by their tabs, each at least a line of text high.
    <Fact>
    Public Sub SdEstimatorShowsATabForEachPage()
        Using f As New PASS_2010.SigmaFrm
            f.Show()
            For index As Integer = 0 To f.MainTabControl.TabCount - 1
                Assert.True(f.MainTabControl.GetTabRect(index).Height >= f.MainTabControl.Font.Height, f.MainTabControl.TabPages(index).Name)
            Next
        End Using
    End Sub

    ' The SD estimator's side buttons, docked one under another, are taken by Tab from the top down (they went up).
    <Fact>
    Public Sub SdEstimatorTabsThroughItsSideButtonsFromTheTop()
        Using f As New PASS_2010.SigmaFrm
            f.Show()
            Dim buttons As Windows.Forms.Control() = {f.PrimaryButton, f.SecondaryButton, f.TertiaryButton, f.btnClose}
            For index As Integer = 1 To buttons.Length - 1
                Assert.True(buttons(index - 1).Top < buttons(index).Top)
                Assert.Same(buttons(index), f.GetNextControl(buttons(index - 1), True))
            Next
        End Using
    End Sub

    ' The SD estimator closed at a place, size and page of the user's opens there again: its closing
    ' writes them to the settings file (SaveWindowState) and its Load reads them (PlaceFormOnScreen).
    <Fact>
    Public Sub SdEstimatorReopensWhereItWasClosed()
        Dim closedAt As Drawing.Rectangle
        Using f As New PASS_2010.SigmaFrm
            f.Show()
            f.Bounds = New Drawing.Rectangle(101, 77, f.Width + 31, f.Height + 17)
            f.MainTabControl.SelectedIndex = 3
            closedAt = f.Bounds
            f.Close()
        End Using
        Using f As New PASS_2010.SigmaFrm
            f.Show()
            Assert.Equal(closedAt, f.Bounds)
            Assert.Equal(3, f.MainTabControl.SelectedIndex)
        End Using
    End Sub

    ' Intraclass correlation from MSB 10, MSW 2 and groups of 5: the section's second option solves
    ' 4r + 3r^2 + 2r^3 + r^4 = 40/9 (r = 0.6367820132) where the first gives the ANOVA's 4/9; choosing
    ' it clears the first, as the two options share one group.
    <Fact>
    Public Sub SdEstimatorsSecondIntraclassOptionRunsItsOwnMethod()
        Using f As New PASS_2010.SigmaFrm
            f.Show()
            f.PathTextBox.Text = "10"
            f.ReferenceTextBox.Text = "2"
            f.ValueTextBox.Text = "5"
            f.AltOptionRadioButton.Checked = True
            Assert.False(f.OptionRadioButton.Checked)
            Assert.Equal(0.6367820132143127, CDbl(f.InputTextBox.Text), 6)
            ' MSB 0.2, MSW 1, groups of 3: the mean correlation -4/11 lies below any 2r + r^2 can give over 3, so no
            ' root is found; the SD is still the first option's, Sqrt(1 / (1 + 4/11)) (it showed 866.03, taken from the
            ' search's end at 0.999999).
            f.PathTextBox.Text = "0.2"
            f.ReferenceTextBox.Text = "1"
            f.ValueTextBox.Text = "3"
            Assert.Equal(Math.Sqrt(11 / 15), CDbl(f.NoteTextBox.Text), 9)
            Assert.Equal("", f.InputTextBox.Text)
        End Using
    End Sub

    ' Tab from the SD estimator's grid goes to the reset button (the form's ProcessCmdKey); Tab from the
    ' button goes on to the next control, not back into the grid, which held the focus between the two.
    <Fact>
    Public Sub SdEstimatorsTabLeavesTheGridAndItsButton()
        Using f As New PASS_2010.SigmaFrm
            f.Show()
            f.DataSpread.Focus()
            CallHidden(f, "ProcessCmdKey", New Windows.Forms.Message, Windows.Forms.Keys.Tab)
            Assert.True(f.SaveButton.Focused)
            Assert.NotSame(f.DataSpread, f.GetNextControl(f.SaveButton, True))
            ' The button empties the grid.
            StatTransferBridge.SetCellValue(f.DataSheet, 1, 1, 3)
            f.SaveButton.PerformClick()
            Assert.Null(StatTransferBridge.GetCellValue(f.DataSheet, 1, 1))
        End Using
    End Sub

    ' Ctrl+C and Ctrl+V on the SD estimator's grid copy and paste through its data menu, as the other calculators'
    ' grids do (its items had no keys), while Ctrl+C in a box on another page is the box's, not the grid menu's.
    <Fact>
    Public Sub SdEstimatorsGridTakesTheCopyAndPasteKeys()
        Using f As New PASS_2010.SigmaFrm
            f.Show()
            StatTransferBridge.SetCellValue(f.DataSheet, 1, 1, 5)
            f.DataSheet.SetActiveCell(0, 0)
            Windows.Forms.Clipboard.SetText("before")
            CallHidden(f.DataSpread, "ProcessCmdKey", New Windows.Forms.Message, Windows.Forms.Keys.Control Or Windows.Forms.Keys.C)
            Assert.Equal("5" & vbCrLf, Windows.Forms.Clipboard.GetText())
            f.DataSheet.SetActiveCell(1, 0)
            CallHidden(f.DataSpread, "ProcessCmdKey", New Windows.Forms.Message, Windows.Forms.Keys.Control Or Windows.Forms.Keys.V)
            Assert.Equal("5", CStr(StatTransferBridge.GetCellValue(f.DataSheet, 2, 1)))
            Windows.Forms.Clipboard.SetText("before")
            Dim key As Windows.Forms.Message = Windows.Forms.Message.Create(f.PathTextBox.Handle, &H100, IntPtr.Zero, IntPtr.Zero)
            CallHidden(f.PathTextBox, "ProcessCmdKey", key, Windows.Forms.Keys.Control Or Windows.Forms.Keys.C)
            Assert.Equal("before", Windows.Forms.Clipboard.GetText())
        End Using
    End Sub

    ' The close button beside the side buttons closes the window, which then no longer counts as open
    ' (its record, 137); closing writes the window's place into the settings file. Escape closes it
    ' through that button, as it closes the other calculators' windows.
    <Fact>
    Public Sub SdEstimatorsCloseButtonClosesIt()
        Using f As New PASS_2010.SigmaFrm
            f.Show()
            f.btnClose.PerformClick()
            Assert.True(f.IsDisposed)
            Assert.Equal(0, AppGlobals.RegionRecords(137).Entered)
        End Using
        Using f As New PASS_2010.SigmaFrm
            f.Show()
            CallHidden(f, "ProcessDialogKey", Windows.Forms.Keys.Escape)
            Assert.True(f.IsDisposed)
        End Using
    End Sub

    ' The close button of each of the other calculators closes its window too.
    <Fact>
    Public Sub CalculatorsCloseButtonsCloseThem()
        Dim probability As New PASS_2010.ProbCalcFrm, means As New PASS_2010.Means2SmFrm, chiSquare As New PASS_2010.ChiSquareFrm, odds As New PASS_2010.OddsRatioFrm, survival As New PASS_2010.SurviveFrm
        Dim forms() As Windows.Forms.Form = {probability, means, chiSquare, odds, survival}
        Dim buttons() As Windows.Forms.Button = {probability.ActionButton, means.ConfirmButton, chiSquare.RunButton, odds.ActionButton, survival.ActionButton}
        For k As Integer = 0 To forms.Length - 1
            forms(k).Show()
            buttons(k).PerformClick()
            Assert.True(forms(k).IsDisposed, forms(k).Name)
            forms(k).Dispose()
        Next
    End Sub

    ' The probability calculator placed as its Load places it (580 by 738, no stored size) shows its foot
    ' strip's close button where the user can press it: the Load sizes its inner page (PanelNC2) to the
    ' scrolling panel around it (PanelNC1), which keeps clear of the foot strip.
    <Fact>
    Public Sub ProbabilityCalculatorShowsItsCloseButton()
        AppGlobals.ProbIndex = 8
        Using f As New PASS_2010.ProbCalcFrm
            f.Show()
            Dim middle As Drawing.Point = f.ActionButton.PointToScreen(New Drawing.Point(f.ActionButton.Width \ 2, f.ActionButton.Height \ 2))
            Dim atMiddle As Windows.Forms.Control = f
            Do
                Dim inner As Windows.Forms.Control = atMiddle.GetChildAtPoint(atMiddle.PointToClient(middle))
                If inner Is Nothing Then Exit Do
                atMiddle = inner
            Loop
            Assert.Same(f.ActionButton, atMiddle)
        End Using
    End Sub

    ' The SD estimator placed as its Load places it (848 wide, no stored size) and narrowed to the least
    ' width the code keeps (619) shows its pages whole: the code keeps the pages' panel at its designer
    ' width (OnResizeLayout; the tab control at least 578 wide) and the side buttons' panel gives way.
    ' Made smaller still (nothing stops a drag there), the pages' panel scrolls to them, as the
    ' chi-square window's does.
    <Fact>
    Public Sub SdEstimatorShowsItsPagesWholeAtItsLeastWidth()
        Using f As New PASS_2010.SigmaFrm
            f.Show()
            f.Width = ScreenLayoutHelper.ScaleX(619)
            Dim pages As Drawing.Rectangle = f.RectangleToClient(f.MainTabControl.RectangleToScreen(f.MainTabControl.ClientRectangle))
            Assert.True(f.ClientRectangle.Contains(pages), pages.ToString())
            f.Size = New Drawing.Size(400, 400)
            Assert.True(f.FooterPanel.HorizontalScroll.Visible And f.FooterPanel.VerticalScroll.Visible)
        End Using
    End Sub

    ' Table of means 1 3 / 5 9: grand mean 4.5, row effects -2.5 and 2.5, column effects -1.5 and 1.5,
    ' residuals +-0.5, so the three SDs (divisor the count) are 2.5, 1.5 and 0.5.
    <Fact>
    Public Sub MeansTableGivesTheSdsOfRowsColumnsAndResiduals()
        ' The number formats are hidden texts the program sets at its start; a plain one stands in here.
        For i As Integer = 0 To 16
            AppGlobals.LabelsB(i) = "0.000000"
        Next
        Using f As New PASS_2010.Means2SmFrm
            f.Show()
            StatTransferBridge.SetCellValue(f.DataSheetView, 1, 1, 1)
            StatTransferBridge.SetCellValue(f.DataSheetView, 1, 2, 3)
            StatTransferBridge.SetCellValue(f.DataSheetView, 2, 1, 5)
            StatTransferBridge.SetCellValue(f.DataSheetView, 2, 2, 9)
            Assert.Equal(2.5, CDbl(f.NameTextBox.Text), 6)
            Assert.Equal(1.5, CDbl(f.RemarkTextBox.Text), 6)
            Assert.Equal(0.5, CDbl(f.CodeTextBox.Text), 6)
            ' The copy button beside the rows' SD puts it on the clipboard; Reset empties the table.
            f.SaveButton.PerformClick()
            Assert.Equal(f.NameTextBox.Text.Trim(), Windows.Forms.Clipboard.GetText())
            f.CancelButton.PerformClick()
            Assert.Equal(0, f.DataSheetView.NonEmptyRowCount)
        End Using
    End Sub

    ' The table of means shown with six decimals and the table 1 3 / 5 9 typed in.
    Private Shared Function ShownMeansTableOf1359() As PASS_2010.Means2SmFrm
        For i As Integer = 0 To 16
            AppGlobals.LabelsB(i) = "0.000000"
        Next
        Dim f As New PASS_2010.Means2SmFrm
        f.Show()
        For Each cell In {({1, 1, 1}), ({1, 2, 3}), ({2, 1, 5}), ({2, 2, 9})}
            StatTransferBridge.SetCellValue(f.DataSheetView, cell(0), cell(1), cell(2))
        Next
        Return f
    End Function

    ' The table of means cleared whole (its menu's Clear over the selected cells) leaves its three SDs blank, as Reset
    ' does; they kept the values worked out as the cells emptied one by one (2.25 each for 1 3 / 5 9).
    <Fact>
    Public Sub MeansTableClearedLeavesItsSdsBlank()
        Using f As PASS_2010.Means2SmFrm = ShownMeansTableOf1359()
            f.DataSheetView.Models.Selection.SetSelection(0, 0, 2, 2)
            f.HelpMenuItem.PerformClick()
            Assert.Equal(0, f.DataSheetView.NonEmptyRowCount)
            Assert.Equal({"", "", ""}, {f.NameTextBox.Text, f.RemarkTextBox.Text, f.CodeTextBox.Text})
        End Using
    End Sub

    ' The calculators' grids paint a number in the general format with the most decimals whose text fits the cell,
    ' trying the decimal formats from eleven down, and draw the fill (centred) only when even no decimals are too
    ' wide. The painter measured the number's unformatted text, so it kept the eleven-decimal format however wide its
    ' text, and it drew the fill whenever it got to no decimals, even when that text fitted. With stand-in formats a
    ' 3 typed into the SD estimator's 58-pixel weight column showed as "00000000", the end of "3.00000000000", and
    ' 1234567.891 there as the fill.
    <Fact>
    Public Sub GridNumberIsPaintedInAFormatThatFitsTheCell()
        Dim cell As New SpreadDefaults.FormattedGeneralCellType(StringTable5.GetResourceId(320802))
        Dim look As New FarPoint.Win.Spread.Appearance With {.Font = Drawing.SystemFonts.DefaultFont}
        Dim decimals As String = StringTable5.GetResourceId(310741)
        Using picture As New Drawing.Bitmap(300, 30), g As Drawing.Graphics = Drawing.Graphics.FromImage(picture)
            Dim elevenDecimals As Single = g.MeasureString(Format(2.5, decimals & "11"), look.Font).Width
            cell.PaintCell(g, New Drawing.Rectangle(0, 0, CInt(elevenDecimals) - 2, 22), look, 2.5, False, False, 1)
            Assert.True(g.MeasureString(Format(2.5, cell.FormatString), look.Font).Width < elevenDecimals - 2)
            ' The digits of these formats make 123 narrower with no decimals than with one.
            Dim between As Single = (g.MeasureString(Format(123.0, decimals & "0"), look.Font).Width + g.MeasureString(Format(123.0, decimals & "1"), look.Font).Width) / 2
            cell.PaintCell(g, New Drawing.Rectangle(0, 0, CInt(between), 22), look, 123.0, False, False, 1)
            Assert.Equal(decimals & "0", cell.FormatString)
            Assert.NotEqual(FarPoint.Win.Spread.CellHorizontalAlignment.Center, look.HorizontalAlignment)
            ' A number held as text (the table of means' results) is painted as it stands, so the fill stands when that
            ' text is too wide; the format's own text was measured, and the number's end was shown.
            Dim held As String = "-1234567.25"
            cell.PaintCell(g, New Drawing.Rectangle(0, 0, CInt(g.MeasureString(held, look.Font).Width) - 4, 22), look, held, False, False, 1)
            Assert.Equal(FarPoint.Win.Spread.CellHorizontalAlignment.Center, look.HorizontalAlignment)
        End Using
    End Sub

    ' On a scaled screen the table of means' Reset keeps the data grid's columns as wide as its Load made them; the
    ' width was set before the sheet's Reset, which put the columns back to their unscaled default (49 became 60).
    <Fact>
    Public Sub MeansTableResetKeepsItsScaledColumnWidth()
        AppGlobals.AnalysisData.ScalingActive = True
        AppGlobals.AnalysisData.ScaleFactorX = 0.824
        Try
            Using f As New PASS_2010.Means2SmFrm
                f.Show()
                Dim loaded As Single = f.DataSheetView.Columns.Default.Width
                f.CancelButton.PerformClick()
                Assert.Equal(loaded, f.DataSheetView.Columns.Default.Width)
            End Using
        Finally
            AppGlobals.AnalysisData.ScalingActive = False
            AppGlobals.AnalysisData.ScaleFactorX = 1
        End Try
    End Sub

    ' Proportions 0.2 and 0.5: odds 0.25 and 1, odds ratio 4 (the box shows it in the form's hidden number
    ' format, so the value the form computed is read from the field it shows).
    <Fact>
    Public Sub OddsRatioFromTwoProportions()
        Using f As New PASS_2010.OddsRatioFrm
            f.Show()
            f.ThirdRadioButton.Checked = True
            f.SecondTextBox.Text = "0.2"
            f.ValueTextBox.Text = "0.5"
            Assert.Equal(4.0, OddsRatioField(f, "_oddsRatio"), 10)
            Assert.Equal(0.25, OddsRatioField(f, "_oddsOne"), 10)
            ' A proportion of 1 or more is missing, and so is the odds ratio: its box is blank.
            f.SecondTextBox.Text = "1.5"
            Assert.Equal(-1.7E+308, OddsRatioField(f, "_oddsRatio"))
            Assert.Equal("", f.InputTextBox.Text)
            ' The reset button beside the two boxes puts their defaults back.
            f.Button1.PerformClick()
            Assert.Equal(StringTable5.GetResourceId(30058), f.SecondTextBox.Text)
        End Using
    End Sub

    ' Proportion 0.2 and odds ratio 4 (the first option): the second proportion is 4 * 0.2 / (0.8 + 4 * 0.2) = 0.5.
    <Fact>
    Public Sub OddsRatioGivesTheSecondProportionFromTheFirstAndTheRatio()
        Using f As New PASS_2010.OddsRatioFrm
            f.Show()
            f.FirstRadioButton.Checked = True
            f.SecondTextBox.Text = "0.2"
            f.ValueTextBox.Text = "4"
            Assert.Equal(0.5, OddsRatioField(f, "_orInput2Value"), 10)
        End Using
    End Sub

    ' A second proportion of 1 has no finite odds, so with an odds ratio (or its log) the first proportion is left
    ' undefined and its boxes blank, as a first proportion of 1 leaves the second; they showed NaN (1 / 0 odds over
    ' infinite ones).
    <Fact>
    Public Sub OddsRatioWithASecondProportionOfOneLeavesTheFirstBlank()
        Using f As New PASS_2010.OddsRatioFrm
            f.Show()
            f.RadioButton6.Checked = True
            f.TextBox3.Text = "1"
            f.TextBox4.Text = "2"
            Assert.Equal("", f.TextBox2.Text)
            Assert.Equal("", f.TextBox1.Text)
            f.RadioButton4.Checked = True
            f.TextBox3.Text = "1"
            f.TextBox4.Text = "0.5"
            Assert.Equal("", f.TextBox2.Text)
            Assert.Equal("", f.DescriptionTextBox.Text)
        End Using
    End Sub

    ' A second proportion of 0 with a ratio of 0 fits any first proportion, so it, and the difference, are left blank,
    ' as a ratio of 0 with another second proportion leaves them; they showed NaN (0 / 0).
    <Fact>
    Public Sub OddsRatioWithARatioOfZeroLeavesTheFirstBlank()
        Using f As New PASS_2010.OddsRatioFrm
            f.Show()
            f.OptionsTabs.SelectedIndex = 1
            f.RadioButton8.Checked = True
            f.TextBox3.Text = "0"
            f.TextBox4.Text = "0"
            Assert.Equal("", f.TextBox2.Text)
            Assert.Equal("", f.TextBox1.Text)
            ' The reset button beside the two boxes puts their defaults back: the second proportion and the ratio.
            f.Button2.PerformClick()
            Assert.Equal(StringTable5.GetResourceId(83599), f.TextBox4.Text)
        End Using
    End Sub

    Private Shared Function OddsRatioField(ByVal f As PASS_2010.OddsRatioFrm, ByVal name As String) As Double
        Return CDbl(GetHidden(f, name))
    End Function

    ' 2x2 table 10 20 / 30 40: expected 12 18 / 28 42, chi-square 0.7936508 on 1 df, p = 0.3729985,
    ' phi = sqrt(0.7936508 / 100).
    <Fact>
    Public Sub ChiSquareTestOfATwoByTwoTable()
        Using f As New PASS_2010.ChiSquareFrm
            f.Show()
            StatTransferBridge.SetCellValue(f.ActiveSheet, 1, 1, 10)
            StatTransferBridge.SetCellValue(f.ActiveSheet, 1, 2, 20)
            StatTransferBridge.SetCellValue(f.ActiveSheet, 2, 1, 30)
            StatTransferBridge.SetCellValue(f.ActiveSheet, 2, 2, 40)
            Assert.Equal("1", f.ExpectedTextBox.Text)
            Assert.Equal(0.3729985, CDbl(f.SampleTextBox.Text), 6)
            Assert.Equal(Math.Sqrt(0.7936507936507936 / 100), CDbl(f.ResultTextBox.Text), 9)
            ' Its copy button puts the result on the clipboard.
            f.ButtonOne.PerformClick()
            Assert.Equal(f.ResultTextBox.Text.Trim(), Windows.Forms.Clipboard.GetText())
            ' Counts that are not numbers leave a table of one row, which has no test: the results are blank.
            StatTransferBridge.SetCellValue(f.ActiveSheet, 2, 1, "x")
            StatTransferBridge.SetCellValue(f.ActiveSheet, 2, 2, "x")
            Assert.Equal("", f.SampleTextBox.Text)
            ' Its reset button empties the table.
            f.CalculateButton.PerformClick()
            Assert.Null(StatTransferBridge.GetCellValue(f.ActiveSheet, 1, 1))
        End Using
    End Sub

    ' Pointing at the chi-square window's reset button shows its help text (KeyList, by the button's tag) in the
    ' window's notes (RichTextFormatter.OnPageEnter, joined by the Load): a line without a tag shows as it is, with no
    ' default tag before it.
    <Fact>
    Public Sub ChiSquareHelpLineWithoutATagShowsAsItIs()
        Using f As New PASS_2010.ChiSquareFrm
            f.Show()
            Dim index As Integer = CInt(f.CalculateButton.Tag), before As String = AppGlobals.KeyList(index)
            Try
                AppGlobals.KeyList(index) = "plain words"
                CallHidden(f.CalculateButton, "OnMouseEnter", EventArgs.Empty)
                Assert.Equal("plain words", f.RichTextBox_Notes.Text)
            Finally
                AppGlobals.KeyList(index) = before
            End Try
        End Using
    End Sub

    ' Goodness of fit: counts 10 20 30 against equal weights expect 20 each, chi-square 10 on 2 df, p = exp(-5). Its copy
    ' button puts the result on the clipboard, its reset button empties the table.
    <Fact>
    Public Sub ChiSquareGoodnessOfFitAgainstEqualWeights()
        Using f As New PASS_2010.ChiSquareFrm
            f.Show()
            f.MainTabs.SelectedIndex = 1
            For row As Integer = 1 To 3
                StatTransferBridge.SetCellValue(f.SheetView, row, 1, 10 * row)
                StatTransferBridge.SetCellValue(f.SheetView, row, 2, 1)
            Next
            Assert.Equal("2", f.TextBoxFive.Text)
            Assert.Equal(Math.Exp(-5), CDbl(f.TextBoxThree.Text), 9)
            f.ButtonThree.PerformClick()
            Assert.Equal(f.TextBoxFour.Text.Trim(), Windows.Forms.Clipboard.GetText())
            f.ButtonTwo.PerformClick()
            Assert.Null(StatTransferBridge.GetCellValue(f.SheetView, 1, 1))
        End Using
    End Sub

    ' Survival 0.8 at T0 = 2: hazard -ln 0.8 / 2, median survival ln 2 / hazard, mortality 0.2.
    <Fact>
    Public Sub SurvivalConverterTurnsASurvivalProportionIntoHazardAndMedian()
        Using f As New PASS_2010.SurviveFrm
            f.Show()
            f.NameTextBox.Text = "2"
            f.CodeTextBox.Text = "0.8"
            Dim hazard As Double = -Math.Log(0.8) / 2
            Assert.Equal(hazard, CDbl(f.FilterTextBox.Text), 12)
            Assert.Equal(Math.Log(2) / hazard, CDbl(f.ValueTextBox.Text), 12)
            Assert.Equal(0.2, CDbl(f.UserTextBox.Text), 12)
            ' A value that is not a number changes nothing.
            f.CodeTextBox.Text = "abc"
            Assert.Equal(hazard, CDbl(f.FilterTextBox.Text), 12)
            ' Its reset button puts the survival of 0.5 back.
            f.BackButton.PerformClick()
            Assert.Equal(0.5, CDbl(f.CodeTextBox.Text))
        End Using
    End Sub

    ' The cost page: a cost of 6 for the main unit is 0.5 for each of its 12 sub-units; the page's reset button puts
    ' the main unit's cost of 1 back.
    <Fact>
    Public Sub SurvivalConversionsCostPageSharesTheCostOverTheSubUnits()
        Using f As New PASS_2010.SurviveFrm
            f.Show()
            f.PageTabs.SelectedIndex = 1
            f.CodeTextBox2.Text = "6"
            Assert.Equal(0.5, CDbl(f.NameTextBox2.Text), 12)
            f.NextButton.PerformClick()
            Assert.Equal(1.0, CDbl(f.CodeTextBox2.Text))
        End Using
    End Sub

    ' A mortality so small that 1 - M rounds to 1 gives a hazard of 0, and so an infinite median survival time: it
    ' showed -Infinity (the hazard was -ln 1 = -0), with the hazard and acceleration ratios.
    <Fact>
    Public Sub SurvivalConverterTakesATinyMortalityAsNoHazard()
        Using f As New PASS_2010.SurviveFrm
            f.Show()
            f.UserTextBox.Text = "1E-17"
            Assert.Equal("0", f.FilterTextBox.Text)
            Assert.Equal(Double.PositiveInfinity, CDbl(f.ValueTextBox.Text))
        End Using
    End Sub

    ' The survival conversion's cost page is taken by Tab through its boxes, then its Save button below them (the
    ' button shared the second box's tab index, so Tab went from the first box down to it and back up).
    <Fact>
    Public Sub SurvivalConversionsCostPageTabsToSaveAfterItsBoxes()
        Using f As New PASS_2010.SurviveFrm
            f.Show()
            f.PageTabs.SelectedIndex = 1
            Dim order As Windows.Forms.Control() = {f.TotalTextBox, f.DateTextBox, f.AmountTextBox, f.CodeTextBox2, f.NameTextBox2, f.NextButton}
            For index As Integer = 1 To order.Length - 1
                Dim c As Windows.Forms.Control = order(index - 1)
                Do
                    c = f.GetNextControl(c, True)
                Loop Until c.TabStop AndAlso c.CanSelect
                Assert.Same(order(index), c)
            Next
        End Using
    End Sub

    ' At the start's 96-DPI scale (0.824) two captions of the survival conversion, at the font's width, run into the
    ' box at their row's end (the occupation code box and the cost page's total box): the code box's left edge and the
    ' total box's middle, where their numbers stand, are the boxes'.
    <Fact>
    Public Sub ScaledSurvivalConversionsBoxesAreNotUnderTheirCaptions()
        AppGlobals.AnalysisData.ScaleFactorX = 0.824
        AppGlobals.AnalysisData.ScaleFactorY = 0.824
        AppGlobals.AnalysisData.ScalingActive = True
        Try
            Using f As New PASS_2010.SurviveFrm
                f.Show()
                Dim code As Windows.Forms.Control = f.NameTextBox, total As Windows.Forms.Control = f.TotalTextBox
                Assert.Same(code, code.Parent.GetChildAtPoint(New Drawing.Point(code.Left + 2, code.Top + code.Height \ 2)))
                Assert.Same(total, total.Parent.GetChildAtPoint(New Drawing.Point(total.Left + total.Width \ 2, total.Top + total.Height \ 2)))
            End Using
        Finally
            AppGlobals.AnalysisData.ScalingActive = False
            AppGlobals.AnalysisData.ScaleFactorX = 1
            AppGlobals.AnalysisData.ScaleFactorY = 1
        End Try
    End Sub

    ' Each calculator's Add to Favorites button puts the calculator's number on the favourites, once however often it is
    ' pressed: the probability calculator 72, the table of means 75, the SD estimator 137, the chi-square 138, the odds
    ' ratio 144 and the survival conversion 305.
    <Fact>
    Public Sub CalculatorsAddThemselvesToTheFavouritesOnce()
        Dim favourites() As Integer = AppGlobals.IndexC
        Try
            ReDim AppGlobals.IndexC(0)
            Using probability As New PASS_2010.ProbCalcFrm, means As New PASS_2010.Means2SmFrm, sd As New PASS_2010.SigmaFrm, chiSquare As New PASS_2010.ChiSquareFrm, odds As New PASS_2010.OddsRatioFrm, survival As New PASS_2010.SurviveFrm
                For Each button As Windows.Forms.Control In {probability.OrangeButton, means.OrangeButtonThree, sd.PrimaryButton, chiSquare.Btn_AddtoFav, odds.AddToFavButton, survival.SubmitButton}
                    Click(button)
                    Click(button)
                Next
            End Using
            Assert.Equal({6, 72, 75, 137, 138, 144, 305}, AppGlobals.IndexC)
        Finally
            AppGlobals.IndexC = favourites
        End Try
    End Sub

    ' Each calculator's PDF and Help buttons open their documents through ShellHelper.OpenPath (the Help buttons through
    ' LabelFormatter.ApplyLabelTemplate); the documents here are scripts that leave a mark when they are opened. The
    ' survival conversion's two buttons both name the document of no name.
    <Fact>
    Public Sub CalculatorsPdfAndHelpButtonsOpenTheirDocuments()
        AppGlobals.ReportSubtitle = IO.Path.Combine(folder, "docs")
        Dim mark As String = IO.Path.Combine(folder, "opened")
        Using probability As New PASS_2010.ProbCalcFrm, means As New PASS_2010.Means2SmFrm, sd As New PASS_2010.SigmaFrm, chiSquare As New PASS_2010.ChiSquareFrm, odds As New PASS_2010.OddsRatioFrm, survival As New PASS_2010.SurviveFrm
            Dim buttons() As Windows.Forms.Control = {probability.ButtonOrange_HelpPDF, probability.ButtonOrange_Help, means.OrangeButtonOne, means.OrangeButtonTwo, sd.SecondaryButton, sd.TertiaryButton, chiSquare.Btn_PDF, chiSquare.Btn_Help, odds.PdfButton, odds.HelpButton, survival.CancelButton, survival.PrintButton}
            Dim documents() As Integer = {268341, 268512, 80298, 80281, 136390, 295864, 15404, 15469, 83512, 83641, 0, 0}
            For k As Integer = 0 To buttons.Length - 1
                MarkingDocument.Write(AppGlobals.ReportSubtitle & StringTable5.GetResourceId(21941) & If(documents(k) = 0, "", StringTable5.GetResourceId(documents(k))) & StringTable5.GetResourceId(310787), mark)
                Click(buttons(k))
                Assert.True(MarkingDocument.WasOpened(mark), buttons(k).Name)
                IO.File.Delete(mark)
            Next
        End Using
    End Sub

    ' A tool opened as the main window's buttons and lists open it (PanelModule.OpenSelectedForm), and the Tools menu's
    ' Play of a macro whose file is gone, run under the wait cursor; Mono keeps a cursor set through Cursor.Current over
    ' every window until it is set again, so each puts the default back when it is done.
    <Fact>
    Public Sub OpeningAToolAndPlayingAMacroPutTheWaitCursorBack()
        Try
            PanelModule.OpenSelectedForm(PanelModule.FormCode.ProbCalc)
            Assert.Equal(Windows.Forms.Cursors.Default, Windows.Forms.Cursor.Current)
            AppGlobals.ColorSettings.MacroFolder = folder
            AppGlobals.ColorSettings.Macro_MenuAnnotation = "gone"
            MenuCommands.ToolsMenuClicked(MyServices.Forms.GetPassForm().Menu_Tools_Macros_Play, EventArgs.Empty)
            Assert.Equal(Windows.Forms.Cursors.Default, Windows.Forms.Cursor.Current)
        Finally
            AppGlobals.ColorSettings.Macro_MenuAnnotation = ""
            My.Forms.ProbCalcFrm.Close()
            AppGlobals.RegionRecords(PanelModule.FormCode.ProbCalc).Entered = 0
        End Try
    End Sub

End Class
