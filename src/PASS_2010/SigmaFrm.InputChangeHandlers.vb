' Routes edits in the form's text boxes and radio buttons to RunCalculation, each source passing
' its own CalcMode so that only the matching part is recomputed. Two flags gate the handlers: most
' run only while _isSilent is True, and the TextBoxNc2/TextBoxNc3 handler also needs _isBusy to be
' False. _isBusy is raised while the code itself writes into controls, so those writes don't start
' a calculation. The SaveButton reset and the level switch set the flag, fill the controls, clear
' the flag, and then run one calculation themselves.
Imports Charting

Namespace PASS_2010
Partial Public NotInheritable Class SigmaFrm
    Inherits System.Windows.Forms.Form

#Region "Variables"
    'Flags
    Dim _isBusy As Boolean

    'Stored text


#End Region 'Variables

#Region "Form Methods"

    '---- Support Methods -------------
    '----------------------------------------------------------------------------------
    Private Sub frmPass11_FormClosing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)

        '----Testing Edit Mode - Toolbar showing or not
        If DataSpread.EditMode = True Then
            ' In edit mode the redo and export items and the separator are hidden, and the method
            ' returns before the undo/redo checks.
            ExportMenuItem.Visible = False

            PrintMenuItem.Text = "Undo"
            RedoMenuItem.Visible = False
            SecondSeparator.Visible = False
            Exit Sub
        Else
            ' Outside edit mode the items are shown again, and their Enabled state follows the
            ' undo manager.
            RedoMenuItem.Visible = True
            ExportMenuItem.Visible = True
            SecondSeparator.Visible = True

            PrintMenuItem.Text = "Undo "

            '----Checking to see if there is anything in the undo buffer -----
            If DataSpread.UndoManager.CanUndo Then

                PrintMenuItem.Enabled = True
            Else
                PrintMenuItem.Enabled = False
            End If

            '----Checking to see if there is anything in the redo buffer -----
            If DataSpread.UndoManager.CanRedo Then
                ' ExportMenuItem's Enabled state tracks CanRedo, not CanUndo.
                ExportMenuItem.Enabled = True
            Else
                ExportMenuItem.Enabled = False
            End If
        End If
    End Sub


    '--------------------------------------------------------------------------------------
    Private Sub frmpass11_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveButton.Click

        ' Raised first so that text changes made by the reset and grid setup below are ignored by
        ' the handler that checks _isBusy.
        _isBusy = True 'This flag is telling us to ignore changes made by the program

        Call DataSheet.Reset() ' clear screen

        '-- format grid
        Dim spread As FarPoint.Win.Spread.FpSpread = DataSpread
        Call SpreadHelpers.ClearUndoRedo(spread)
        DataSpread = spread
        ' The sheet is copied into a local, passed ByRef to Init_xfpGrid1 and assigned back, the
        ' same round trip the control took through ClearUndoRedo above.
        Dim sheet As FarPoint.Win.Spread.SheetView = DataSheet
        Call Init_xfpGrid1(sheet)
        DataSheet = sheet
        Call DataSpread.Focus()

        ' Cleared before the closing full calculation, so from here on user changes reach the
        ' handlers again.
        _isBusy = False 'Set this back to false so program will accept user changes
        Call RunCalculation(CalcMode.Full)
    End Sub

    '---------------------------------------------------------------------------------------
    Private Sub Init_xfpGrid1(ByRef T As FarPoint.Win.Spread.SheetView)
        ' Builds a fixed 1000-row grid with two columns, Page and Level. The header height and
        ' column widths go through ScreenLayoutHelper scaling, and the shared sheet style is
        ' applied last.
        With T
            .RowCount = 1000
            .ColumnCount = 2
            .ColumnHeader.Rows(0).Height = ScreenLayoutHelper.ScaleY(22)
            .SetColumnLabel(0, 0, "Page")
            .SetColumnWidth(0, ScreenLayoutHelper.ScaleX(125))

            .SetColumnLabel(0, 1, "Level")
            .SetColumnWidth(1, ScreenLayoutHelper.ScaleX(58))
        End With
        StatTransferBridge.ApplySheetViewStyle(T)
    End Sub

#End Region 'Form Methods

#Region "Other Stuff"

    '---------------------------------------------------------------------------------------------
    Private Sub optLevCombo1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DetailTextBox.TextChanged, EntryTextBox.TextChanged
        ' Runs only while _isSilent is True, and unlike the TextBoxNc2/TextBoxNc3 handler it has
        ' no _isBusy check.
        If _isSilent = False Then Exit Sub

        Call RunCalculation(CalcMode.Input)
    End Sub

    '----------------------------------------------------------------------------------------------
    Private Sub optLevCombo2_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextBoxNc3.TextChanged, TextBoxNc2.TextChanged
        ' Needs both _isSilent True and _isBusy False. For example, while cmb2_CheckedChanged
        ' writes TextBoxNc3 and TextBoxNc2, _isBusy is True, so those writes start no Levels
        ' calculation.
        If Not (_isSilent And Not _isBusy) Then Exit Sub

        Call RunCalculation(CalcMode.Levels)
    End Sub


    '---- This is for the first Sigma Combo box
    '-------------------------------------------------------------------------------------------
    Private Sub Combo1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        Dim opt As RadioButton = eventSender

        ' CheckedChanged fires for the button being cleared as well as the one being set. Only the
        ' checked one relabels and recalculates, so one switch gives one full calculation.
        If opt.Checked Then
            Select Case opt.Name
                Case PrimaryRadio.Name

                    CaptionLabel.Text = "Changed Value"

                Case SecondaryRadio.Name

                    CaptionLabel.Text = "Re-entry Value"
            End Select
            Call RunCalculation(CalcMode.Full)
        End If

    End Sub

    Private Sub Combo2_Changed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextBoxNc5.TextChanged, TextBoxNc4.TextChanged, TextBoxNc7.TextChanged, TextBoxNc6.TextChanged
        If _isSilent = False Then Exit Sub

        Call RunCalculation(CalcMode.Help)
    End Sub

    '-----------------------------------------------------------------------------
    Private Sub cmb2_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        Dim opt As RadioButton = eventSender
        If opt.Checked Then

            ' Set so that the writes to TextBoxNc3 and TextBoxNc2 below don't each start a Levels
            ' calculation through optLevCombo2_CheckedChanged; a single one runs after the flag is
            ' cleared.
            _isBusy = True
            Select Case opt.Name
                Case RadioButtonNc1.Name
                    labelNC3.Text = "Level 11 Value"
                    labelNC2.Text = StringTable5.GetResourceId(296121)
                    labelNC1.Text = StringTable5.GetResourceId(296160)
                    ' The text boxes are refilled from stored text fields: the first option uses
                    ' _outputText and _helpText, the second uses _inputText and _notesText. Labels
                    ' and tags come from StringTable5.
                    TextBoxNc3.Text = _outputText
                    TextBoxNc3.Tag = StringTable5.GetResourceId(291944)
                    TextBoxNc2.Text = _helpText
                    TextBoxNc2.Tag = StringTable5.GetResourceId(296223)
                Case RadioButtonNc2.Name
                    labelNC3.Text = "Level 12 Value"
                    labelNC2.Text = StringTable5.GetResourceId(291860)
                    labelNC1.Text = StringTable5.GetResourceId(290289)
                    TextBoxNc3.Text = _inputText
                    TextBoxNc3.Tag = StringTable5.GetResourceId(291980)
                    TextBoxNc2.Text = _notesText
                    TextBoxNc2.Tag = StringTable5.GetResourceId(296267)
            End Select
            _isBusy = False
            Call RunCalculation(CalcMode.Levels)
        End If
    End Sub


#End Region 'Other Stuff

#Region "Sigma"
    '------------------------------------------------------------------------------
    Private Sub xtxtUserID_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged, TextBox3.TextChanged
        If _isSilent = False Then Exit Sub

        Call RunCalculation(CalcMode.Notes)
    End Sub

    '-------------------------------------------
    Private Sub xtxtPassword_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles SearchTextBox.TextChanged, TextBox6.TextChanged, TextBox7.TextChanged
        If _isSilent = False Then Exit Sub

        Call RunCalculation(CalcMode.Output)
    End Sub

    Private Sub optLevSigmaCmb_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles PathTextBox.TextChanged, ReferenceTextBox.TextChanged, ValueTextBox.TextChanged
        If _isSilent = False Then Exit Sub

        Call RunCalculation(CalcMode.Report)
        ' The page-enter formatting runs after the Report calculation and is given this handler's
        ' sender and arguments.
        RichTextFormatter.OnPageEnter(eventSender, eventArgs)
    End Sub

    '-------------------------------------------------------------------------------------------
    Private Sub optExpiry_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs)

        Dim opt As RadioButton = eventSender

        ' As in Combo1_CheckedChanged, only the newly checked button updates the label and runs a
        ' Report calculation.
        If opt.Checked Then
            Select Case opt.Name
                Case OptionRadioButton.Name

                    ExpiryLabel.Text = StringTable5.GetResourceId(296274)

                Case AltOptionRadioButton.Name

                    ExpiryLabel.Text = StringTable5.GetResourceId(296466)
            End Select
            Call RunCalculation(CalcMode.Report)
        End If

    End Sub

#End Region 'Sigma

    ''' <summary>
    ''' Selects which part of the work RunCalculation does. Each handler above passes one fixed
    ''' value, and Full is used on reset and on the primary/secondary switch.
    ''' </summary>
    Private Enum CalcMode As Integer
        Full = 0
        Input = 1
        Levels = 2
        Help = 3
        Notes = 4
        Output = 5
        Report = 6
    End Enum

End Class
End Namespace
