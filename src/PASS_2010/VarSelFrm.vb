' Runs a modal dialog for picking spreadsheet columns, either by clicking a list or by typing
' names, numbers and ranges in a text box, and keeps the two in step in both directions.
' ShowVarSelDialog builds the form from a spreadsheet, where GetAvailableVariables supplies the
' column names twice: once in column order and once sorted with data-holding columns first. Typed
' text goes through ChangeLBVarsFromTextBox into a list selection, and a list selection goes
' through GetIndexVals and UpdateTextBoxFromListBoxVars back into compact range text. The shared
' UpdatingListBox flag stops each direction from re-triggering the other, and AppGlobals.IsRunning
' records whether the list currently shows the sorted names, which both directions branch on.
Imports Charting

Namespace PASS_2010
Partial Public NotInheritable Class VarSelFrm

    Dim Loading As Boolean
    ' Marks an empty column's name in the list; stripped wherever names are matched.
    Private Const CodeChar As String = "*"
    ' Splits one entry into the two ends of a range, with the separator CellRangeParser uses.
    Private ReadOnly keyto As String = StringTable5.GetResourceId(305339)
    'Change the following variable to False if multiple variables can NOT be
    'selected.  If it is True, multiple variable selection will be allowed.
    Public MultiVarsFlag As Boolean
    Dim EnteringText As Boolean
    ''' <summary>
    ''' List scroll position saved before bulk selection changes and restored after them, since
    ''' selecting items can scroll the list.
    ''' </summary>
    Dim SaveTopIndex As Integer
    ''' <summary>
    ''' Slots 1 to 9 hold the column-count buttons and slot 0 stays empty, so a button's index
    ''' equals its column count.
    ''' </summary>
    Public RB As Windows.Forms.RadioButton()
    ''' <summary>
    ''' Column names in column order at 1..NumVars, with CodeChar appended to empty columns; shown
    ''' in the list when it is unsorted.
    ''' </summary>
    Friend _names() As String
    ''' <summary>
    ''' The same marked names sorted, data-holding columns first, at 1..NumVars; shown in the list
    ''' when it is sorted.
    ''' </summary>
    Friend _labels() As String
    ''' <summary>
    ''' The clean arrays drop CodeChar so names can be matched and written back as text.
    ''' </summary>
    Friend _cleanNames() As String
    Friend _cleanLabels() As String
    ''' <summary>
    ''' The upper arrays are upper-cased so typed names are matched regardless of case.
    ''' </summary>
    Friend _upperNames() As String
    Friend _upperLabels() As String
    ''' <summary>
    ''' While True, list and text events return at once, so programmatic changes don't bounce
    ''' between the text box and the list.
    ''' </summary>
    Dim UpdatingListBox As Boolean
    ''' <summary>
    ''' Equals the sheet's LastIndex, or stays 0 when ExcludeVarsEtcA is not empty, in which case
    ''' the Show methods never display the form.
    ''' </summary>
    Dim NumVars As Integer
    ''' <summary>
    ''' Set after the first Load so the scaling and recentring happen once per form.
    ''' </summary>
    Dim TooLong As Boolean

    Friend Sub New(ByRef SS As String, ByVal MVF As Boolean, _
       ByVal DataFormTitle As String, ByVal ExcludeVarsEtcA As String, _
       ByRef SpreadSheet1 As SpreadsheetFrm)
        MyBase.New()

        ' Raised before the controls exist, so setting the title, text and checkboxes below runs
        ' no list or text handlers.
        UpdatingListBox = True
        Me.InitializeComponent()
        ' Checking the saved column-count button also sets the list's column width through
        ' SetRadioButtonChecked.
        Call Me.SetRadioButtonArray()
        Me.StartPosition = FormStartPosition.Manual
        Me.Text = TextUtilities.StripTrailingCharacter(DataFormTitle)
        MultiVarsFlag = MVF
        If MultiVarsFlag = True Then
            Me.Btn_SelectAll.Enabled = True
            Me.ListBox_Vars.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Else
            Me.Btn_SelectAll.Enabled = False
            Me.ListBox_Vars.SelectionMode = System.Windows.Forms.SelectionMode.One
        End If
        TextBox_SelVars.Text = SS

        If ExcludeVarsEtcA = "" Then
            NumVars = SpreadSheet1._sheetData.LastIndex

            Call Me.GetAvailableVariables(_names, _labels, SpreadSheet1)

            'Arrays to handle cases where there are blank variable names
            ReDim _cleanNames(NumVars)
            ReDim _cleanLabels(NumVars)
            ReDim _upperNames(NumVars)
            ReDim _upperLabels(NumVars)

            ' Index 0 is left unused in every array so positions match 1-based column numbers.
            For i = 1 To NumVars
                _cleanNames(i) = Replace(_names(i), CodeChar, "")
                _cleanLabels(i) = Replace(_labels(i), CodeChar, "")
                _upperNames(i) = UCase(_cleanNames(i))
                _upperLabels(i) = UCase(_cleanLabels(i))
            Next i
        End If

        ' The list starts in the order last chosen, which IsRunning carries between dialogs.
        If AppGlobals.IsRunning = True Then
            Me.CheckBox_Sorted.Checked = True
            Call AppHelpers.AddItemsToListBox(ListBox_Vars, _labels, 1, NumVars)
        Else
            Me.CheckBox_Sorted.Checked = False
            Call AppHelpers.AddItemsToListBox(ListBox_Vars, _names, 1, NumVars)
        End If

        ' Turns the initial selection string into a list selection. On non-empty text this also
        ' clears UpdatingListBox, and otherwise Load does.
        Call Me.ChangeLBVarsFromTextBox()
    End Sub

    ''' <summary>
    ''' SelStrA supplies the starting text and receives the edited text only when the user confirms
    ''' with OK; any other close leaves it unchanged.
    ''' </summary>
    Friend Shared Sub ShowVarSelDialog(ByRef SelStrA As String, ByVal MultiVarsFlagA As Boolean, _
     ByVal DataFormTitleA As String, ByVal ExcludeVarsEtcA As String, _
     ByRef Panel1 As PanelFrm)

        Dim FormA As New VarSelFrm(SelStrA, MultiVarsFlagA, DataFormTitleA, _
          ExcludeVarsEtcA, Panel1.Spreadsheet)

        Call AppHelpers.PositionForm(AppHelpers.FormPlacement.CenterParent, Panel1, FormA)

        ' With no columns there is nothing to pick, so the form is disposed without being shown.
        If FormA.NumVars > 0 Then
            Dim DialogResultA As DialogResult = FormA.ShowDialog()
            If DialogResultA = DialogResult.OK Then SelStrA = FormA.TextBox_SelVars.Text
        End If
        FormA.Dispose()
    End Sub

    ''' <summary>
    ''' Identical to ShowVarSelDialog except that the columns come from the application's default
    ''' SpreadsheetFrm instance rather than from Panel1's spreadsheet.
    ''' </summary>
    Friend Shared Sub ShowVarSelDialogViaProvider(ByRef SelStrA As String, ByVal MultiVarsFlagA As Boolean, _
      ByVal DataFormTitleA As String, ByVal ExcludeVarsEtcA As String, _
      ByRef Panel1 As PanelFrm)

        Dim FormA As New VarSelFrm(SelStrA, MultiVarsFlagA, DataFormTitleA, _
         ExcludeVarsEtcA, My.Forms.SpreadsheetFrm)

        Call AppHelpers.PositionForm(AppHelpers.FormPlacement.CenterParent, Panel1, FormA)

        If FormA.NumVars > 0 Then
            Dim DialogResultA As DialogResult = FormA.ShowDialog()
            If DialogResultA = DialogResult.OK Then SelStrA = FormA.TextBox_SelVars.Text
        End If
        FormA.Dispose()
    End Sub

    Private Sub VarSelFrm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The caller placed the form at its unscaled size, so the centre is kept while scaling.
        ' For example, a 400-wide form at Left 100 has its centre at 300 and, scaled to 500 wide,
        ' moves to Left 50.
        If TooLong = False Then
            ' The caller placed the unscaled form; the scaled one keeps its centre.
            Dim centre As New Point(Left + Width \ 2, Top + Height \ 2)
            ScreenLayoutHelper.ScaleForm(Me)
            Location = New Point(centre.X - Width \ 2, centre.Y - Height \ 2)
            ' The column width was set for the unscaled list; it is set again for the scaled one.
            SetRadioButtonChecked(RB(AppGlobals.ProcessIndex), EventArgs.Empty)
            TooLong = True
        End If
        ' From here on user edits to the text or the list update the other control.
        UpdatingListBox = False
    End Sub

    Private Sub VarSelFrm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Saves the chosen column count. Trim removes the leading space that Str gives positive
        ' numbers.
        ScreenLayoutHelper.WriteIniValue(ScreenLayoutHelper.SettingsFile.Main, "INI", "VarSelFrm", _
         Trim(Str(AppGlobals.ProcessIndex)), True)
    End Sub

    Private Sub VarSelFrm_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.HelpButtonClicked
        LabelFormatter.ApplyLabelTemplate("VariableSelectionWindow.htm", 0)
    End Sub

    Private Sub SetRadioButtonChecked(ByVal sender As Object, ByVal e As EventArgs) _
     Handles RB_1.CheckedChanged, RB_2.CheckedChanged, RB_3.CheckedChanged, RB_4.CheckedChanged, _
     RB_5.CheckedChanged, RB_6.CheckedChanged, RB_7.CheckedChanged, RB_8.CheckedChanged, RB_9.CheckedChanged

        'If one of the radiobuttons has been checked, resize the listbox to
        'reflect the number of columns selected.

        Dim checked As Boolean = CBool(sender.Checked)
        ' Checking one button also unchecks another, which raises this event too, so only the
        ' newly checked button acts.
        If checked = False Then Exit Sub
        ' The index in RB is the column count. For example, a 600-pixel-wide list with button 3
        ' checked gets columns 200 wide.
        Dim Ncol As Integer = Array.IndexOf(Me.RB, sender)
        ListBox_Vars.ColumnWidth = ListBox_Vars.ClientSize.Width \ Ncol
        AppGlobals.ProcessIndex = Ncol

    End Sub

    Private Sub Btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_OK.Click
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub Btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_Cancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    Private Sub Btn_SelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_SelectAll.Click
        'User wants to select all the variables.  Select them.
        Cursor.Current = Cursors.WaitCursor
        Dim I, NumItems As Integer
        ' If Store Numbers is checked the text becomes "# 1 to N"; otherwise it becomes the first
        ' name, "to", and the last name. Setting it runs ChangeLBVarsFromTextBox, since the flag
        ' is not yet set.
        SaveTopIndex = ListBox_Vars.TopIndex
        If CheckBox_StoreNumbers.Checked = True Then
            TextBox_SelVars.Text = "# 1 to " + Trim(NumVars)
        Else
            TextBox_SelVars.Text = _cleanNames(1) + " to " + _cleanNames(NumVars)
        End If
        ' Suppresses a text rewrite on each of the many SetSelected calls that follow.
        Me.UpdatingListBox = True
        With Me.ListBox_Vars
            NumItems = .Items.Count - 1
            For I = 0 To NumItems
                .SetSelected(I, True)
            Next I
            Me.UpdatingListBox = False
            .TopIndex = SaveTopIndex
        End With
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub Btn_Clear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_Clear.Click
        ' The text change deselects through ChangeLBVarsFromTextBox, and the explicit clear under
        ' the flag makes sure the list ends empty.
        TextBox_SelVars.Text = ""
        UpdatingListBox = True
        Me.ListBox_Vars.SelectedItems.Clear()
        UpdatingListBox = False
    End Sub

    Private Sub ListBox_Vars_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox_Vars.SelectedIndexChanged
        If UpdatingListBox = True Then Exit Sub
        UpdateTextBoxFromListBoxVars()
    End Sub

    Private Sub ListBox_Vars_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox_Vars.DoubleClick
        Btn_OK.PerformClick()
    End Sub

    ''' <summary>
    ''' Not guarded by UpdatingListBox, so the current selection is rewritten as names or as numbers
    ''' at once.
    ''' </summary>
    Private Sub CheckBox_StoreNumbers_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox_StoreNumbers.CheckedChanged
        'User wants to toggle storing variable numbers in textbox
        UpdateTextBoxFromListBoxVars()
    End Sub

    Private Sub CheckBox_Sorted_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox_Sorted.CheckedChanged
        ' Skips the programmatic check set in the constructor.
        If UpdatingListBox = True Then Exit Sub
        'Insert the variables into the listbox sorted by name
        '(if the box is checked) or in column order.
        SortListBox()
    End Sub

    Private Sub TextBox_SelVars_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox_SelVars.TextChanged
        If UpdatingListBox = True Then Exit Sub

        'User has changed the text
        'Update the listbox variables to the newly entered text
        ChangeLBVarsFromTextBox()

    End Sub

    Private Sub SetRadioButtonArray()
        'Array which holds all of the radiobuttons

        ReDim RB(9)

        RB(1) = RB_1
        RB(2) = RB_2
        RB(3) = RB_3
        RB(4) = RB_4
        RB(5) = RB_5
        RB(6) = RB_6
        RB(7) = RB_7
        RB(8) = RB_8
        RB(9) = RB_9

        ' AppGlobals.ProcessIndex must be between 1 and 9, or no button exists at that index.
        RB(AppGlobals.ProcessIndex).Checked = True

    End Sub

    Private Function GetIndexVals(ByRef LBIndexValues() As Integer) As Integer
        'Returns the number of selected variables.
        'LBIndexValues will hold those selected listbox variable index values.

        Dim NumItems As Integer
        NumItems = Me.ListBox_Vars.SelectedItems.Count
        ' Sized one past the count. The spare last slot stays 0, and UpdateTextBoxFromListBoxVars
        ' relies on it to close the final range.
        ReDim LBIndexValues(NumItems)

        ' In column order, list positions already equal zero-based column numbers.
        If AppGlobals.IsRunning = False Then
            For i = 0 To NumItems - 1
                LBIndexValues(i) = Me.ListBox_Vars.SelectedIndices.Item(i)
            Next i
            Return NumItems
        End If

        'LBIndexValues() will hold the listbox indexes for the selected variables.
        'NumItems is the number of selected items in list.

        'Remove the codechar and compare the listbox variables to the variable names
        'to determine where the variable is located.

        For i = 0 To NumItems - 1
            ' In sorted order, each selected item is mapped back to its column by case-insensitive
            ' name comparison. The first matching column wins, and an item matching none leaves
            ' its entry at 0.
            For j = 1 To NumVars
                Dim name As Object = Me.ListBox_Vars.SelectedItems.Item(i)
                name = Replace(CType(name, String), CodeChar, "")
                name = UCase(name)
                If name = UCase(_cleanNames(j)) Then
                    LBIndexValues(i) = j - 1 '(Since lb has 0 base)
                    Exit For
                End If
            Next j
        Next i
        ' Only the filled part is sorted, so the spare 0 slot stays last and the indices ascend in
        ' column order.
        Array.Sort(LBIndexValues, 0, NumItems)

        Return NumItems
    End Function

    Private Sub ChangeLBVarsFromTextBox()
        'User has changed the text box.  Update the listbox variables
        'via information in the textbox

        Dim Codes(0) As String
        Dim Vars(0) As String
        ' Clearing before the flag is set may raise SelectedIndexChanged. With nothing selected,
        ' UpdateTextBoxFromListBoxVars leaves the text as it is.
        Me.ListBox_Vars.SelectedItems.Clear()
        Dim NumItems, NumParts As Integer
        Dim VarCodeString As String

        VarCodeString = Trim(Me.TextBox_SelVars.Text)
        ' Empty text leaves the list with nothing selected.
        If VarCodeString = "" Then Exit Sub

        Me.UpdatingListBox = True

        'Set cursor wait to show a busy state.
        Cursor.Current = Cursors.WaitCursor
        ' Codes and the range parts from SplitByAnyChar are read from index 1.
        NumItems = TextUtilities.NormalizeAndSplit(VarCodeString, Codes)

        Dim FirstCode, LastCode, j, K, L As Integer
        For j = 1 To NumItems

            VarCodeString = Trim(Codes(j))

            If VarCodeString = "" Then Continue For

            ' Each entry is a single column or two ends of a range. An entry with any other number
            ' of parts gives 0 and is ignored by the range check below.
            NumParts = TextUtilities.SplitByAnyChar(VarCodeString, keyto, Vars)
            Select Case NumParts
                Case 1
                    If IsNumeric(Vars(1)) = True Then
                        ' A number is clamped to the Integer range before CInt so huge values
                        ' don't overflow. For example, "1e12" becomes Integer.MaxValue and then
                        ' fails the range check.
                        FirstCode = CInt(Math.Max(Math.Min(CDbl(Vars(1)), Integer.MaxValue), Integer.MinValue))
                    Else
                        FirstCode = NumVars
                        ' FindIndexOf is passed NumVars through FirstCode, and its result plus one
                        ' is used as the column number.
                        Call TextUtilities.FindIndexOf(_upperNames, FirstCode, UCase(Vars(1)))
                        FirstCode = FirstCode + 1
                    End If
                    ' LastCode 0 marks a single column.
                    LastCode = 0

                Case 2
                    If IsNumeric(Vars(1)) = True Then
                        FirstCode = CInt(Math.Max(Math.Min(CDbl(Vars(1)), Integer.MaxValue), Integer.MinValue))
                    Else
                        FirstCode = NumVars
                        Call TextUtilities.FindIndexOf(_upperNames, FirstCode, UCase(Vars(1)))
                        FirstCode = FirstCode + 1
                    End If

                    If IsNumeric(Vars(2)) = True Then
                        LastCode = CInt(Math.Max(Math.Min(CDbl(Vars(2)), Integer.MaxValue), Integer.MinValue))
                    Else
                        LastCode = NumVars
                        Call TextUtilities.FindIndexOf(_upperNames, LastCode, UCase(Vars(2)))
                        LastCode = LastCode + 1
                    End If

                Case Else
                    FirstCode = 0
                    LastCode = 0
            End Select

            ' "X to X" is treated as the single column X.
            If FirstCode = LastCode Then LastCode = 0

            If FirstCode >= 1 And FirstCode <= NumVars Then
                With Me.ListBox_Vars
                    ' A reversed range or one ending past NumVars selects only its first column.
                    ' For example, with 10 columns "3 to 12" selects just column 3.
                    If FirstCode < LastCode And LastCode <= NumVars Then
                        'User selects a range of variables
                        If AppGlobals.IsRunning = False Then
                            For K = FirstCode To LastCode
                                .SetSelected(K - 1, True)
                            Next K
                        Else
                            ' The sorted list order differs from column order, so each column's
                            ' name is looked up among the list entries and every list position
                            ' with that exact name is selected.
                            For K = FirstCode To LastCode
                                For L = 1 To NumVars
                                    If _cleanNames(K) = _cleanLabels(L) Then
                                        .SetSelected(L - 1, True)
                                    End If
                                Next L
                            Next K
                        End If
                    Else
                        'First code is alone
                        If AppGlobals.IsRunning = False Then
                            ' List indices are 0-based and column codes 1-based. In
                            ' single-selection mode each SetSelected replaces the previous one, so
                            ' the last valid entry wins.
                            .SetSelected(FirstCode - 1, True)
                        Else
                            For L = 1 To NumVars
                                If _cleanNames(FirstCode) = _cleanLabels(L) Then
                                    .SetSelected(L - 1, True)
                                End If
                            Next L
                        End If
                    End If
                End With
            End If
        Next j
        Cursor.Current = Cursors.Default
        Me.UpdatingListBox = False
    End Sub

    Private Sub UpdateTextBoxFromListBoxVars()
        'User has selected items in ListBox_Vars.  Update the TextBox_SelVars
        'with the names or numbers depending on the Store Numbers box.

        Dim SelLBIndexValues() As Integer
        Me.UpdatingListBox = True
        SaveTopIndex = ListBox_Vars.TopIndex
        Dim j, Item1, Item2, Item3, LastItem, NumItems As Integer
        ' Works on 1-based column numbers in ascending order, whichever order the list shows.
        Dim NumSelected As Integer = Me.GetIndexVals(SelLBIndexValues)

        If NumSelected > 0 Then
            Dim SavStr As String = ""
            LastItem = -1
            NumItems = NumSelected
            ' Item1, Item2 and Item3 are the previous, current and next column, and a run of
            ' consecutive columns is written as its first column, "to", and its last. For example,
            ' columns 2, 3, 4 and 7 give "2 to 4", DefaultText, and "7". A name may stand in place
            ' of each number.
            For j = 1 To NumItems
                If j > 1 Then
                    Item1 = SelLBIndexValues(j - 2) + 1
                Else
                    Item1 = 1
                End If
                Item2 = SelLBIndexValues(j - 1) + 1
                ' At the last selection this reads the spare 0 slot, so Item3 is 1 and cannot
                ' follow Item2, which closes any open range.
                If j <= NumItems Then
                    Item3 = SelLBIndexValues(j) + 1
                Else
                    Item3 = NumItems
                End If

                If SavStr <> "" Then
                    If Item2 - Item1 = 1 Then
                        'Item2 continues a range; write it only where the range ends
                        If Item3 - Item2 <> 1 Then
                            If CheckBox_StoreNumbers.Checked = False Then
                                SavStr = SavStr + " to " + Trim(_cleanNames(Item2))
                            Else
                                SavStr = SavStr + " to " + Trim(CStr(Item2))
                            End If
                        End If
                    Else
                        'Item2 starts a new entry
                        If CheckBox_StoreNumbers.Checked = False Then
                            SavStr = SavStr + SpreadDefaults.DefaultText + Trim(_cleanNames(Item2))
                        Else
                            SavStr = SavStr + SpreadDefaults.DefaultText + Trim(CStr(Item2))
                        End If
                    End If
                Else
                    'First selected variable
                    If CheckBox_StoreNumbers.Checked = False Then
                        SavStr = Trim(_cleanNames(Item2))
                    Else
                        SavStr = Trim(CStr(Item2))
                    End If
                End If
            Next j
            TextBox_SelVars.Text = SavStr
            SavStr = ""
        End If
        ' Setting the text leaves the list untouched, and restoring the scroll position undoes any
        ' scroll caused by selection updates.
        ListBox_Vars.TopIndex = SaveTopIndex
        UpdatingListBox = False
    End Sub

    Private Sub SortListBox()
        'Refill the listbox according to whether the Sorted box is checked,
        'keeping the current selection.

        Me.UpdatingListBox = True
        Dim SelCount As Integer
        ' Slot 0 is never filled and the loop below skips it as Nothing.
        Dim SavedItems(Me.ListBox_Vars.SelectedItems.Count) As Object
        SelCount = 1
        Dim Item As Object
        For Each Item In Me.ListBox_Vars.SelectedItems
            SavedItems(SelCount) = Item
            SelCount = SelCount + 1
        Next

        Me.ListBox_Vars.Items.Clear()
        If Me.CheckBox_Sorted.Checked = True Then
            Call AppHelpers.AddItemsToListBox(ListBox_Vars, _labels, 1, NumVars)
            ' IsRunning follows the list order, so the text/list conversions branch correctly.
            AppGlobals.IsRunning = True
        Else
            Call AppHelpers.AddItemsToListBox(ListBox_Vars, _names, 1, NumVars)
            AppGlobals.IsRunning = False
        End If

        Dim SelItem As Object
        ' Items are restored by value. Both name arrays hold the same marked strings, so every
        ' saved item exists in the refilled list.
        For Each SelItem In SavedItems
            If SelItem IsNot Nothing Then
                Me.ListBox_Vars.SelectedItems.Add(SelItem)
            End If
        Next
        UpdatingListBox = False
    End Sub

    Private Sub GetAvailableVariables(ByRef AvailVars() As String, _
     ByRef SortedVars() As String, ByRef SpreadSheet1 As SpreadsheetFrm)
        'AvailVars receives the variable names; the names of empty columns get the CodeChar character.
        'SortedVars receives the names sorted, the columns holding data first.

        Dim NumFilled, NumEmpty As Integer
        Dim FoundFlag As Boolean
        Dim FilledVars(), EmptyVars() As String
        Dim NumCols, MaxRowCnt, NumRows, Colcnt, Rowcnt, ExtraCol, K, M As Integer

        With SpreadSheet1
            ' Entries 1..LastIndex are the column names that get marked below; entry 0 is not
            ' used.
            AvailVars = CType(AppHelpers.DeepClone(._sheetData.ColumnNames), String())
            NumCols = .FpSpread1_Sheet1.NonEmptyColumnCount
            NumRows = .FpSpread1_Sheet1.NonEmptyRowCount
            MaxRowCnt = SpecialFunctions.MinimumInts(NumRows, 50)
            ReDim FilledVars(NumCols)
            ReDim EmptyVars(._sheetData.LastIndex)

            For Colcnt = 1 To NumCols
                FoundFlag = False
                ' A quick scan of the first few rows; only a column with nothing there is checked
                ' further down with FindLastNonEmptyRow, where a nonzero result means it holds
                ' data.
                For Rowcnt = 1 To MaxRowCnt
                    If StatTransferBridge.GetCellValue(.FpSpread1_Sheet1, Rowcnt, Colcnt) IsNot Nothing Then
                        FoundFlag = True
                        Exit For
                    End If
                Next Rowcnt
                If FoundFlag = False Then
                    If StatTransferBridge.FindLastNonEmptyRow(SpreadSheet1, Colcnt) <> 0 Then
                        FoundFlag = True
                    End If
                End If
                If FoundFlag = False Then
                    AvailVars(Colcnt) &= CodeChar
                    NumEmpty = NumEmpty + 1
                    EmptyVars(NumEmpty) = AvailVars(Colcnt)
                Else
                    NumFilled = NumFilled + 1
                    FilledVars(NumFilled) = AvailVars(Colcnt)
                End If
            Next Colcnt

            ' Columns beyond the non-empty count are all treated as empty.
            For ExtraCol = NumCols + 1 To ._sheetData.LastIndex
                AvailVars(ExtraCol) &= CodeChar
                NumEmpty = NumEmpty + 1
                EmptyVars(NumEmpty) = AvailVars(ExtraCol)
            Next ExtraCol

            ReDim Preserve FilledVars(NumFilled)
            ReDim Preserve EmptyVars(NumEmpty)
            ' Nothing sorts before any string, so the unused slot 0 stays at the front and the
            ' names fill 1..N in order.
            Array.Sort(FilledVars)
            Array.Sort(EmptyVars)

            ReDim SortedVars(._sheetData.LastIndex)
            ' Filled columns take the first NumFilled positions and empty ones follow, so
            ' SortedVars covers 1..LastIndex.
            For K = 1 To NumFilled
                SortedVars(K) = FilledVars(K)
            Next K
            For M = 1 To NumEmpty
                SortedVars(NumFilled + M) = EmptyVars(M)
            Next M
        End With
    End Sub

End Class

End Namespace
