' Handles load, close and input events for the OddsRatioFrm form, which has two groups of caption
' text boxes and three radio buttons. On first load it sets captions and edit modes, scales and
' places the form, flags region record 144 as entered and re-indexes the visible panels; closing
' clears that flag and saves the window state. The radio buttons set _calcMode, which decides both
' the input captions and the row labels, and a radio choice or an edit of the editable boxes calls
' Calculate2. The _isPropMode flag is shared by the radio and text-change handlers so that text
' changes during a radio update do not start a second Calculate2.
Imports Controls
Namespace PASS_2010
Partial Public Class OddsRatioFrm
    Inherits System.Windows.Forms.Form

    Private Sub LayoutForm(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        ' Setup runs only while _isOrMode is False and sets it True at the end, but IsReady is set
        ' True on every Load regardless.
        If _isOrMode = False Then

            ' Captions and modes come first, before scaling and placement change the form's size.
            InitializeTextBoxes()

            ' Set the tooltip and help
            Charting.ToolTipStyler.ConfigureToolTip(ToolTipControl, Me)
            If Charting.AppGlobals.AnalysisData.ScalingActive Then
                Charting.ScreenLayoutHelper.ScaleForm(Me)
                HelpButton.Image = Charting.ScreenLayoutHelper.ResizeImage(HelpButton.Image, 1.0, True)
                PdfButton.Image = Charting.ScreenLayoutHelper.ResizeImage(PdfButton.Image, 1.0, True)
            End If
            ' This icon is resized to 0.9 whether or not scaling is active, unlike the help and
            ' PDF icons above.
            AddToFavButton.Image = Charting.ScreenLayoutHelper.ResizeImage(AddToFavButton.Image, 0.9, True)

            Charting.ScreenLayoutHelper.PlaceFormOnScreen(Me, 620, 736, 620, 736, OptionsTabs.SelectedIndex, 0)

            ' Paired with the reset to 0 in OnFormClosed; IndexVisiblePanels is rerun after each
            ' change so the panel index matches the flag.
            Charting.AppGlobals.RegionRecords(144).Entered = 1
            Charting.PanelLayout.IndexVisiblePanels()

            ' Taken after placement and scaling, so the form cannot grow past its final on-screen
            ' size.
            MaximumSize = New Size(Width, Height)
            Panel6.Dock = DockStyle.None
            Panel6.Size = Panel5.Size

            'Code the left and right margin and width
            SidePanel.Width = (AccentPanel.Width - InnerPanelTwo.Width) / 2  'ex 90/2 = 45
            ' The border panel copies the side margin. The division above gives a Double that is
            ' stored in an Integer width, so an odd difference such as 91 becomes 45.5 and rounds
            ' to even, giving 46.
            BlueBorderPanel1.Width = SidePanel.Width

            _isOrMode = True
        End If
        IsReady = True

    End Sub

    ''' <summary>
    ''' The selected tab is saved with the window state, and IsReady is cleared before the form goes
    ''' away.
    ''' </summary>
    Private Sub OnFormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'remember the last tab selected
        Charting.ScreenLayoutHelper.SaveWindowState(Me, OptionsTabs.SelectedIndex)
        IsReady = False
    End Sub

    Private Sub OnFormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Charting.AppGlobals.RegionRecords(144).Entered = 0
        Charting.PanelLayout.IndexVisiblePanels()

    End Sub
    Private Sub OnCloseClicked(ByVal sender As Object, ByVal e As EventArgs) Handles ActionButton.Click
        Me.Close()
    End Sub

    Private Sub OnAddToFavClick(ByVal sender As Object, ByVal e As EventArgs) Handles AddToFavButton.Click

        ' Does this form already have a shortcut?
        Dim found = 0
        ' Slot 0 holds a count, so the search starts at index 1.
        For index = 1 To Charting.AppGlobals.IndexC.Length - 1
            If 144 = Charting.AppGlobals.IndexC(index) Then
                found = 1
                Exit For
            End If
        Next index
        If found = 0 Then
            ' ReDim to the old Length adds one slot. For example, a length of 4 (indices 0 to 3)
            ' becomes 5, and the new last index 4 gets 144, after which the count in slot 0 goes
            ' up by one. Nothing is added if 144 is already present, so the entry is never
            ' duplicated.
            ReDim Preserve Charting.AppGlobals.IndexC(Charting.AppGlobals.IndexC.Length)
            Charting.AppGlobals.IndexC(Charting.AppGlobals.IndexC.Length - 1) = 144
            Charting.AppGlobals.IndexC(0) = Charting.AppGlobals.IndexC(0) + 1
            Charting.PanelLayout.InitializeLayout()
        End If

    End Sub
    Private Sub InitializeTextBoxes()

        ' Each Text assignment in ApplyTextBoxes(True) raises TextChanged on the first group,
        ' which reaches OnCheckedRefresh and Calculate2 unless _isPropMode is set.
        ApplyTextBoxes(True)
        Charting.AppHelpers.SetTextBoxMode(SecondTextBox, Charting.AppHelpers.TextBoxMode.Editable)
        Charting.AppHelpers.SetTextBoxMode(ValueTextBox, Charting.AppHelpers.TextBoxMode.Editable)
        Charting.AppHelpers.SetTextBoxMode(InputTextBox, Charting.AppHelpers.TextBoxMode.Locked)
        Charting.AppHelpers.SetTextBoxMode(UpperTextBox, Charting.AppHelpers.TextBoxMode.Locked)
        Charting.AppHelpers.SetTextBoxMode(LowerTextBox, Charting.AppHelpers.TextBoxMode.Locked)
        ' Checking this button raises OnRadioChecked only if it was not already checked, which
        ' sets _calcMode to Option0 and refreshes the labels and results.
        ThirdRadioButton.Checked = True

        ApplyTextBoxes(False)
        Charting.AppHelpers.SetTextBoxMode(TextBox3, Charting.AppHelpers.TextBoxMode.Editable)
        Charting.AppHelpers.SetTextBoxMode(TextBox4, Charting.AppHelpers.TextBoxMode.Editable)
        Charting.AppHelpers.SetTextBoxMode(TextBox2, Charting.AppHelpers.TextBoxMode.Locked)
        Charting.AppHelpers.SetTextBoxMode(TextBox1, Charting.AppHelpers.TextBoxMode.Locked)
        Charting.AppHelpers.SetTextBoxMode(DescriptionTextBox, Charting.AppHelpers.TextBoxMode.Locked)
        Charting.AppHelpers.SetTextBoxMode(TextBox5, Charting.AppHelpers.TextBoxMode.Locked)
        RadioButton2.Checked = True

    End Sub

    Private Sub ApplyTextBoxes(ByVal firstGroup As Boolean)

        If firstGroup Then
            ' _calcMode picks which two of the three captions label the editable boxes: Option0
            ' uses p1 and p2, Option1 uses p2 and OR, and Option2 uses p1 and OR.
            Dim p1Caption As String = Charting.StringTable5.GetResourceId(30058)
            Dim p2Caption As String = Charting.StringTable5.GetResourceId(83585)
            Dim orCaption As String = Charting.StringTable5.GetResourceId(83592)
            Select Case _calcMode
                Case ViewMode2.Option0
                    SecondTextBox.Text = p1Caption
                    ValueTextBox.Text = p2Caption
                Case ViewMode2.Option1
                    SecondTextBox.Text = p2Caption
                    ValueTextBox.Text = orCaption
                Case ViewMode2.Option2
                    SecondTextBox.Text = p1Caption
                    ValueTextBox.Text = orCaption
            End Select
        Else
            Dim p1Caption As String = Charting.StringTable5.GetResourceId(30058)
            Dim p2Caption As String = Charting.StringTable5.GetResourceId(83585)
            Dim diffCaption As String = Charting.StringTable5.GetResourceId(30044)
            Dim ratioCaption As String = Charting.StringTable5.GetResourceId(83599)
            Dim orCaption As String = Charting.StringTable5.GetResourceId(83592)
            Dim logOrCaption As String = Charting.StringTable5.GetResourceId(83606)
            ' Column0 pairs p1 with p2. Columns 1, 3, 5 and 7 pair p2 with difference, ratio, OR
            ' and log OR, and columns 2, 4, 6 and 8 pair p1 with the same four. Any other
            ' _columnPair value leaves both boxes unchanged.
            Select Case _columnPair
                Case AnalysisMode.Column0
                    TextBox3.Text = p1Caption
                    TextBox4.Text = p2Caption
                Case AnalysisMode.Column1
                    TextBox3.Text = p2Caption
                    TextBox4.Text = diffCaption
                Case AnalysisMode.Column3
                    TextBox3.Text = p2Caption
                    TextBox4.Text = ratioCaption
                Case AnalysisMode.Column5
                    TextBox3.Text = p2Caption
                    TextBox4.Text = orCaption
                Case AnalysisMode.Column7
                    TextBox3.Text = p2Caption
                    TextBox4.Text = logOrCaption
                Case AnalysisMode.Column2
                    TextBox3.Text = p1Caption
                    TextBox4.Text = diffCaption
                Case AnalysisMode.Column4
                    TextBox3.Text = p1Caption
                    TextBox4.Text = ratioCaption
                Case AnalysisMode.Column6
                    TextBox3.Text = p1Caption
                    TextBox4.Text = orCaption
                Case AnalysisMode.Column8
                    TextBox3.Text = p1Caption
                    TextBox4.Text = logOrCaption
            End Select
        End If

    End Sub

    Private Sub OnPdfClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles PdfButton.Click
        Dim index As Integer = 0
        Dim documentPath As String = Charting.StringTable5.GetResourceId(83512)
        Charting.ShellHelper.OpenPath(index, documentPath)

    End Sub

    Private Sub OnHelpClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles HelpButton.Click
        Dim topic As String = Charting.StringTable5.GetResourceId(83641)
        Charting.LabelFormatter.ApplyLabelTemplate(topic, 0)
    End Sub

    Private Sub OnRadioChecked(ByVal sender As Object, ByVal e As System.EventArgs) Handles FirstRadioButton.CheckedChanged, SecondRadioButton.CheckedChanged, ThirdRadioButton.CheckedChanged

        ' Checking one button unchecks another, so CheckedChanged fires twice. Only the newly
        ' checked button continues, and _isPropMode stops the text handler from recalculating in
        ' the middle.
        If _isPropMode = False Then
            Dim button = CType(sender, RadioButton)
            If button.Checked = True Then
                _isPropMode = True

                Dim buttonName = button.Name
                ' The choice is made by comparing control names, so the cases depend on the three
                ' buttons having different Name values.
                Select Case buttonName
                    Case SecondRadioButton.Name
                        _calcMode = ViewMode2.Option1
                    Case FirstRadioButton.Name
                        _calcMode = ViewMode2.Option2
                    Case ThirdRadioButton.Name
                        _calcMode = ViewMode2.Option0
                End Select
                ' Labels are updated before Calculate2, and the flag is cleared only after both
                ' have finished.
                ApplyRowLabels()
                Calculate2()
                _isPropMode = False

            End If
        End If

    End Sub

    Private Sub OnCheckedRefresh(ByVal sender As Object, ByVal e As System.EventArgs) Handles SecondTextBox.TextChanged, ValueTextBox.TextChanged

        ' Text edits are skipped while a radio-driven update holds _isPropMode.
        If _isPropMode = False Then
            Calculate2()
        End If

    End Sub
    Private Sub OnRefreshClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Only the first group's captions are reapplied; the second group keeps its text.
        Call ApplyTextBoxes(True)
    End Sub
    Private Sub ApplyRowLabels()

        Dim p1Text As String
        Dim p2Text As String
        Dim footerTextP2 As String
        Dim footerTextP1 As String
        Dim orText As String
        Dim footerTextBoth As String

        p1Text = Charting.StringTable5.GetResourceId(83658)
        p2Text = Charting.StringTable5.GetResourceId(83691)
        footerTextP2 = Charting.StringTable5.GetResourceId(83724)
        footerTextP1 = Charting.StringTable5.GetResourceId(83731)
        orText = Charting.StringTable5.GetResourceId(83738)
        footerTextBoth = Charting.StringTable5.GetResourceId(83821)
        ' Each mode chooses the label set and the pair of stored values passed to ShowProportions.
        ' For example, Option1 shows _orInput2Value with _oddsRatio. A _calcMode outside the three
        ' cases leaves the labels as they were.
        If _calcMode = ViewMode2.Option1 Then
            SetLabelTexts(p2Text, orText, footerTextP2)
            ShowProportions(_orInput2Value, _oddsRatio)
            Exit Sub
        End If
        If _calcMode = ViewMode2.Option2 Then
            SetLabelTexts(p1Text, orText, footerTextP1)
            ShowProportions(_firstWeight, _oddsRatio)
            Exit Sub
        End If
        If _calcMode = ViewMode2.Option0 Then
            SetLabelTexts(p1Text, p2Text, footerTextBoth)
            ShowProportions(_firstWeight, _orInput2Value)
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' The three labels are always set together so they stay consistent with the mode chosen in
    ''' ApplyRowLabels.
    ''' </summary>
    Private Sub SetLabelTexts(ByVal noteText As String, ByVal resultText As String, ByVal footerText As String)
        NoteLabel.Text = noteText
        ResultLabel.Text = resultText
        FooterLabel.Text = footerText
    End Sub
End Class
End Namespace
