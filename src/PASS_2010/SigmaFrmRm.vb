' Derives a standard deviation from several kinds of input and wires the data grid's focus, edit
' and menu events. RunCalculation follows one path chosen by its CalcMode: weighted grid values, a
' standard error with a sample size, a range with a divisor, two percentiles with their values, a
' coefficient of variation with a mean, a chi-square interval for an SD, or ANOVA mean squares.
' Each path clears its output boxes first and writes results only after every input parses and is
' in range. Cell changes rerun the grid path, and one menu handler routes commands to the cell
' editor or the undo manager.
Imports FarPoint.Win.Spread, FarPoint.Win.Spread.CellType, FarPoint.Win.Spread.UndoRedo
Imports Charting

Namespace PASS_2010
Partial Public NotInheritable Class SigmaFrm
    Inherits System.Windows.Forms.Form

#Region "  Compute, focus, edit menu"

    ''' <summary>
    ''' The locals are shared by all cases. Text is converted to Double implicitly, so each numeric
    ''' check comes before the value it guards is used.
    ''' </summary>
    Private Sub RunCalculation(ByVal mode As CalcMode)
        Dim row, ux, n1, rowCount, k As Integer, n, sd, sumX, p, AV, SS, t As Double
        Dim cv1, divisor, tail1, tail2, pa, pb, rangeVal, rho, v1, v2, se, msBetween, msWithin, groupSize As Double
        Dim values(0), Wght(0) As Double, xCell, wCell As Object, rangeStr, nStr As String

        Select Case mode
            Case CalcMode.Full
                ' values and Wght are 1-based. Index 0 is never used, and n1 counts only rows
                ' whose first column is numeric.
                rowCount = DataSheet.NonEmptyRowCount : ReDim values(rowCount), Wght(rowCount)
                n1 = 0
                For row = 1 To rowCount
                    ' Column 1 holds the value and column 2 an optional frequency weight. Rows
                    ' with an empty or non-numeric value are skipped without moving n1.
                    xCell = StatTransferBridge.GetCellValue(DataSheet, row, 1) : wCell = StatTransferBridge.GetCellValue(DataSheet, row, 2)
                    If xCell IsNot Nothing Then
                        If IsNumeric(xCell) Then
                            n1 = n1 + 1 : values(n1) = CDbl(xCell) : Wght(n1) = 1
                            If wCell IsNot Nothing Then
                                If IsNumeric(wCell) Then
                                    ' A weight replaces the default of 1 only when it is numeric
                                    ' and above 1. Weights of 1 or less, including zero and
                                    ' negatives, therefore count once.
                                    If wCell > 1 Then Wght(n1) = CDbl(wCell)
                                End If
                            End If
                            ' n sums weights, not rows. For example, values 2 and 4 with weights 1
                            ' and 3 give n = 4 and sumX = 2 + 12 = 14.
                            n = n + Wght(n1) : sumX = sumX + Wght(n1) * values(n1)
                        End If
                    End If
                Next row

                CodeTextBox.Text = "" : NameTextBox2.Text = "" : NameTextBox.Text = ""
                If n > 0 Then
                    AV = sumX / n : SS = 0
                    ' This is the weighted sum of squared deviations from the weighted mean. For
                    ' the example above, AV = 3.5 and SS = 1*2.25 + 3*0.25 = 3.
                    For ux = 1 To n1 : t = values(ux) - AV : SS = SS + Wght(ux) * t * t : Next ux
                    ' PrimaryRadio selects divisor n instead of n - 1; the n - 1 form gives
                    ' sqrt(3/3) = 1 for the example. When n is 1, the SD box is still left blank.
                    If PrimaryRadio.Checked Then sd = Math.Sqrt(SS / n) Else If n > 1 Then sd = Math.Sqrt(SS / (n - 1))
                    CodeTextBox.Text = n : NameTextBox2.Text = AV : If n > 1 Then NameTextBox.Text = sd
                End If

            Case CalcMode.Input
                SearchTextBox2.Text = ""
                If IsNumeric(EntryTextBox.Text) Then
                    n = EntryTextBox.Text
                    If n > 0 Then
                        If IsNumeric(DetailTextBox.Text) Then
                            se = DetailTextBox.Text
                            If se >= 0 Then
                                ' A standard error becomes an SD by multiplying by the square root
                                ' of the sample size: n = 25 and SE = 2 give 10. An SE of zero is
                                ' accepted and gives 0.
                                sd = se * Math.Sqrt(n)
                                SearchTextBox2.Text = sd
                            End If
                        End If
                    End If
                End If

            Case CalcMode.Levels
                rangeStr = TextBoxNc3.Text
                nStr = TextBoxNc2.Text
                TextBoxNc1.Text = ""
                sd = AppGlobals.MinDoubleLimit
                ' The raw range and count texts are stored in one of two field pairs, chosen by
                ' RadioButtonNc1. This happens before any check, so unparsable entries are kept
                ' too.
                If RadioButtonNc1.Checked Then
                    _outputText = rangeStr
                    _helpText = nStr
                Else
                    _inputText = rangeStr
                    _notesText = nStr
                End If
                ' The count must parse and be positive, and the range must parse; otherwise the
                ' routine exits with TextBoxNc1 empty. The range's sign is dropped.
                If IsNumeric(nStr) Then divisor = CDbl(nStr) Else divisor = 0
                If divisor <= 0 Then Exit Sub
                If IsNumeric(rangeStr) Then rangeVal = Math.Abs(CDbl(rangeStr)) Else Exit Sub
                If RadioButtonNc2.Checked Then
                    ' With RadioButtonNc2 the entry is treated as a count. It is capped at 10000,
                    ' rounded by CInt and must be at least 2. The divisor then becomes
                    ' BrentInverseSolve's result for 0.5, that count and 10000.
                    If divisor < 10000 Then k = CInt(divisor) Else k = 10000
                    If k < 2 Then Exit Sub
                    divisor = SpecialFunctions2.BrentInverseSolve(0.5, k, 10000)
                End If
                If divisor > 0 Then
                    ' Otherwise the entry is the divisor itself, so a range of 12 with divisor 4
                    ' gives an SD of 3.
                    sd = rangeVal / divisor
                    TextBoxNc1.Text = sd
                End If

            Case CalcMode.Help
                TextBox1.Text = ""
                If IsNumeric(TextBoxNc5.Text) Then
                    pa = Math.Abs(CDbl(TextBoxNc5.Text))
                    ' Both percentages must lie strictly between 0 and 100 after their sign is
                    ' dropped.
                    If pa > 0 And pa < 100 Then
                        If IsNumeric(TextBoxNc7.Text) Then
                            pb = Math.Abs(CDbl(TextBoxNc7.Text))
                            If pb > 0 And pb < 100 Then
                                If IsNumeric(TextBoxNc4.Text) Then
                                    If IsNumeric(TextBoxNc6.Text) Then
                                        v1 = TextBoxNc4.Text : v2 = TextBoxNc6.Text
                                        ' Equal percentages are rejected, which keeps the quantile
                                        ' gap nonzero. The SD is the gap between the two values
                                        ' divided by the gap between NormalQuantileIterative of
                                        ' each percentage taken as a fraction. It is made
                                        ' absolute, so the order of entry does not matter.
                                        If pa <> pb Then
                                            pa = SpecialFunctions2.NormalQuantileIterative(pa / 100)
                                            pb = SpecialFunctions2.NormalQuantileIterative(pb / 100)
                                            sd = Math.Abs((v2 - v1) / (pb - pa))
                                            TextBox1.Text = sd
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

            Case CalcMode.Notes
                TextBox2.Text = ""
                If IsNumeric(TextBox4.Text) Then
                    ' The coefficient of variation is taken as a plain ratio: a CV of 0.2 and a
                    ' mean of 50 give an SD of 10. A negative mean is made positive first.
                    cv1 = Math.Abs(CDbl(TextBox4.Text))
                    If cv1 > 0 Then
                        If IsNumeric(TextBox3.Text) Then
                            AV = Math.Abs(CDbl(TextBox3.Text))
                            If AV <> 0 Then
                                sd = cv1 * AV
                                TextBox2.Text = sd
                            End If
                        End If
                    End If
                End If

            Case CalcMode.Output
                TextBox5.Text = "" : TextBox8.Text = ""
                Label6.Text = ""
                Label10.Text = ""
                If IsNumeric(SearchTextBox.Text) Then
                    p = SearchTextBox.Text
                    ' p is the two-sided error rate. Both labels show 100*(1 - p), e.g. 95 for p =
                    ' 0.05, before the remaining inputs are checked.
                    If p < 1 And p > 0 Then
                        Label6.Text = "" & Format(100 * (1 - p), "") & ""
                        Label10.Text = "" & Format(100 * (1 - p), "") & ""
                        If IsNumeric(TextBox6.Text) Then
                            n = TextBox6.Text
                            If n > 1 Then
                                If IsNumeric(TextBox7.Text) Then
                                    sd = TextBox7.Text
                                    If sd > 0 Then
                                        ' The chi-square quantiles at p/2 and 1 - p/2 with n - 1
                                        ' degrees of freedom bound the interval. The larger
                                        ' quantile, tail2, gives the lower SD limit and tail1 the
                                        ' upper, so for p = 0.05 the limits use the 0.975 and
                                        ' 0.025 quantiles respectively.
                                        tail1 = SpecialFunctions2.ChiSquareQuantile(p / 2, n - 1)
                                        tail2 = SpecialFunctions2.ChiSquareQuantile(1 - p / 2, n - 1)
                                        v1 = sd * Math.Sqrt(Math.Abs((n - 1) / tail2))
                                        v2 = sd * Math.Sqrt(Math.Abs((n - 1) / tail1))
                                        TextBox5.Text = v1
                                        TextBox8.Text = v2
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

            Case CalcMode.Report
                NoteTextBox.Text = "" : InputTextBox.Text = ""
                If IsNumeric(PathTextBox.Text) Then
                    msBetween = PathTextBox.Text
                    If msBetween > 0 Then
                        If IsNumeric(ReferenceTextBox.Text) Then
                            msWithin = ReferenceTextBox.Text
                            If msWithin > 0 Then
                                If IsNumeric(ValueTextBox.Text) Then
                                    groupSize = ValueTextBox.Text
                                    If groupSize >= 2 Then
                                        ' The group size must be at least 2 because groupSize - 1
                                        ' appears in denominators, and it is capped at 100000.
                                        If groupSize > 100000 Then groupSize = 100000
                                        If OptionRadioButton.Checked Then
                                            ' This is the ANOVA estimate of the intraclass
                                            ' correlation. For MSB = 10, MSW = 2 and group size 5,
                                            ' rho = 8/18 = 0.444 and the SD is sqrt(2/(1 - 0.444))
                                            ' = sqrt(3.6), about 1.897.
                                            rho = (msBetween - msWithin) / (msBetween + (groupSize - 1) * msWithin)
                                            If rho < 1 Then
                                                v1 = msWithin / (1 - rho) : NoteTextBox.Text = Math.Sqrt(Math.Abs(v1)) : InputTextBox.Text = rho
                                            End If
                                        Else
                                            ' p starts as F = MSB/MSW and becomes g(F - 1)/(1 +
                                            ' F/(g - 1)), then is halved; the example gives F = 5,
                                            ' then 20/2.25 = 8.889, then 4.444. values is
                                            ' redimensioned as a fresh 13-slot parameter array
                                            ' carrying the group size and that target in slots 1
                                            ' and 2.
                                            p = msBetween / msWithin : p = groupSize * (p - 1) / (1 + p / (groupSize - 1)) : p = p / 2 : ReDim values(13)
                                            values(1) = groupSize : values(2) = p
                                            ' The root is searched in (-0.999999, 0.999999) with
                                            ' tolerance 1e-8. The SD takes the sum p the root is
                                            ' sought for, so it stands also where none exists.
                                            rho = ExactOddsMath.BrentRootWithLogging(20, 0, -0.999999, 0.999999, 0.00000001, values, 100, Me)
                                            ' The variance divisor is 1 - 2p/(g(g - 1)). For the
                                            ' example it is 1 - 8.889/20 = 0.556, which gives
                                            ' variance 3.6 and SD about 1.897, matching the other
                                            ' option. A divisor of zero or less writes nothing.
                                            v2 = 1 - 2 * p / groupSize / (groupSize - 1)

                                            If v2 > 0 Then
                                                v2 = msWithin / v2 : NoteTextBox.Text = Math.Sqrt(Math.Abs(v2))
                                                ' The correlation is shown only when the root search
                                                ' did not return MinDoubleLimit, so the SD can
                                                ' appear without it.
                                                If rho <> AppGlobals.MinDoubleLimit Then InputTextBox.Text = rho
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

        End Select

    End Sub

    Private Sub EnableFocusRenderer(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataSpread.Enter
        ' The grid uses one focus renderer while it has focus and switches to another when focus
        ' leaves.
        DataSpread.FocusRenderer = SpreadDefaults.EnhancedFocusRenderer
    End Sub
    Private Sub DisableFocusRenderer(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataSpread.Leave
        DataSpread.FocusRenderer = SpreadDefaults.SolidFocusRenderer
    End Sub

    Private Sub HandleEditorNotify(ByVal sender As Object, ByVal e As EditorNotifyEventArgs) Handles DataSpread.EditChange
        ' An edit change enables PrintMenuItem, which in edit mode performs the editor's Undo.
        PrintMenuItem.Enabled = True
    End Sub
    Private Sub HandleSheetViewChanged(ByVal sender As Object, ByVal e As SheetViewEventArgs) Handles DataSheet.CellChanged
        ' Grid statistics are recomputed after each cell change only while _isSilent is set and
        ' _isBusy is clear.
        If _isSilent And Not _isBusy Then RunCalculation(CalcMode.Full)
    End Sub
    Private Sub HandleEditModeStarted(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataSpread.EditModeOn
        ' The cell editor gets the grid's context menu. PrintMenuItem stays disabled until
        ' HandleEditorNotify sees a change, and ExportMenuItem is hidden.
        DataSpread.EditingControl.ContextMenuStrip = GridContextMenu
        PrintMenuItem.Enabled = False
        ExportMenuItem.Visible = False
    End Sub

    ''' <summary>
    ''' This handler dispatches on the clicked item's Name and has no Handles clause, so it runs
    ''' only for items attached to it elsewhere. The sender must be a ToolStripMenuItem, or the cast
    ''' throws.
    ''' </summary>
    Private Sub HandleEditMenuClick(ByVal sender As Object, ByVal e As System.EventArgs)
        If DataSpread.EditMode Then
            ' In edit mode the commands act on the text inside the cell editor, and the cast
            ' requires the editing control to be a GeneralEditor.
            Dim g As GeneralEditor = CType(DataSpread.EditingControl, GeneralEditor)
            With g
                Select Case CType(sender, ToolStripMenuItem).Name
                    Case CloseMenuItem.Name
                        .Cut()
                    Case HelpMenuItem.Name
                        .Copy()
                    Case UndoMenuItem.Name
                        .Paste()
                    Case PrintMenuItem.Name
                        .Undo()
                        ' After one undo the item stays disabled until the next edit change
                        ' re-enables it.
                        PrintMenuItem.Enabled = False
                End Select
            End With
        Else
            ' Outside edit mode, cut, paste and clear run as undo actions through the grid's
            ' UndoManager, so PrintMenuItem and ExportMenuItem can undo and redo them. Copy
            ' changes nothing and goes straight to the sheet.
            Dim cutAction As ClipboardCutUndoAction
            Dim pasteAction As ClipboardPasteUndoAction
            Dim clearAction As ClearRangeUndoAction
            Select Case CType(sender, ToolStripMenuItem).Name
                Case CloseMenuItem.Name
                    cutAction = New ClipboardCutUndoAction
                    DataSpread.UndoManager.PerformUndoAction(cutAction)
                Case HelpMenuItem.Name
                    DataSheet.ClipboardCopy()
                Case UndoMenuItem.Name
                    pasteAction = New ClipboardPasteUndoAction
                    DataSpread.UndoManager.PerformUndoAction(pasteAction)
                Case RedoMenuItem.Name
                    clearAction = New ClearRangeUndoAction
                    DataSpread.UndoManager.PerformUndoAction(clearAction)
                Case PrintMenuItem.Name
                    DataSpread.UndoManager.Undo()
                Case ExportMenuItem.Name
                    DataSpread.UndoManager.Redo()
                Case PasteMenuItem.Name
                    ' PasteMenuItem triggers SaveButton's click handler. Items not named in this
                    ' Select are ignored.
                    SaveButton.PerformClick()
            End Select
        End If
    End Sub

#End Region


End Class
End Namespace
