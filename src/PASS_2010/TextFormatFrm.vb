' Edits the formatting of one text line (color, transparency, bold, italic, underline, size and
' font family) and shows the result on a centered preview label as it changes. The caller fills
' _textLine, _formTitle and the state fields before the form is shown. Load runs BuildForm once,
' which seeds the controls from _textLine and wires their handlers, then Refresh_Label draws the
' first preview. Each handler writes straight into _textLine and calls Refresh_Label, which also
' hands the line to AxisTextDrawing.ApplyTextLine. Cancelled only reports which button closed the
' dialog; the edits stay in _textLine either way.
Imports Charting
Imports Controls

Namespace PASS_2010
Public Class TextFormatFrm
    ''' <summary>
    ''' Any nonzero value hides the transparency panel when the form is built.
    ''' </summary>
    Friend _lastLoadState As Integer
    ''' <summary>
    ''' Stays False until Load ends; meanwhile the spin and combo handlers ignore changes, and
    ''' Refresh_Label copies the preview onto ShadowLabel.
    ''' </summary>
    Public FormLoaded As Boolean
    ''' <summary>
    ''' Working copy that every control edits in place.
    ''' </summary>
    Friend _textLine As Charting2.TextLineStructure
    ''' <summary>
    ''' Color that GhostReset puts back.
    ''' </summary>
    Friend _defaultColor As Integer
    ''' <summary>
    ''' Only the OK path clears this, so closing by Cancel or the title-bar button leaves it True.
    ''' The form sets no cancel button, so Esc leaves the dialog open.
    ''' </summary>
    Public Cancelled As Boolean = True
    Friend _formTitle As String
    Friend _previewState As Integer
    ''' <summary>
    ''' When True, the color and style controls are hidden and the size and font rows move up.
    ''' </summary>
    Friend _isPreviewOnly As Boolean
    Private DefaultFontSize As Integer = 17

    ''' <summary>
    ''' Refresh_Label runs before FormLoaded is set, so ShadowLabel takes the starting look once and
    ''' later refreshes leave it alone.
    ''' </summary>
    Private Sub TextFormatFrm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.BackColor = AppGlobals.GridSettings.BackgroundColor
        BuildForm()
        ScreenLayoutHelper.ScaleForm(Me)
        Refresh_Label()

        FormLoaded = True
    End Sub

    ''' <summary>
    ''' Shared Click handler for the three style boxes, told apart by Name; the flags are stored as
    ''' 1 or 0 integers.
    ''' </summary>
    Private Sub CheckBox_Checked2(ByVal sender As Object, ByVal e As System.EventArgs)


        Dim localBtn As CheckBox = DirectCast(sender, CheckBox)

        'Update the font
        Select Case localBtn.Name
            Case BoldCheck.Name
                If BoldCheck.Checked = True Then
                    _textLine.Font.Bold = 1
                Else
                    _textLine.Font.Bold = 0
                End If
                Refresh_Label()

            Case ItalicCheck.Name
                If ItalicCheck.Checked = True Then
                    _textLine.Font.Italics = 1
                Else
                    _textLine.Font.Italics = 0
                End If
                Refresh_Label()

            Case UnderlineCheck.Name
                If UnderlineCheck.Checked = True Then
                    _textLine.Font.Underline = 1
                Else
                    _textLine.Font.Underline = 0
                End If
                Refresh_Label()

        End Select
    End Sub

    ''' <summary>
    ''' Both buttons close the form; only OK clears Cancelled.
    ''' </summary>
    Private Sub Click_OK_Cancel(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim BtnSender As Button = DirectCast(sender, Button)

        Select Case BtnSender.Name
            Case OkButton.Name
                Cancelled = False
                Me.Close()
            Case CancelButton.Name
                Me.Close()
        End Select
    End Sub

    ''' <summary>
    ''' CalColor starts as the current color, and whatever it holds after DrawButtonColor becomes
    ''' the line color. The list index is shifted by one, so the first entry is passed as 1.
    ''' </summary>
    Private Sub Btn_Find_Color_SC_ButtonClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim CalColor As System.Drawing.Color
        CalColor = Drawing.Color.FromArgb(_textLine.Color)

        Dim BtnIndex As Integer
        Dim SenderBtn As SplitButton = DirectCast(sender, SplitButton)

        BtnIndex = (SenderBtn.SelectedIndex + 1)

        Dim BackBtn As System.Windows.Forms.Button = ColorButton
        PlotHelpers.DrawButtonColor(BtnIndex, BackBtn, CalColor)
        ' The button goes out as a plain Button and comes back through DirectCast, so it must
        ' still be a SplitButton or this throws.
        ColorButton = DirectCast(BackBtn, SplitButton)
        _textLine.Color = CalColor.ToArgb
        RenderHelpers.MoveToFront(CalColor)
        Refresh_Label()
    End Sub

    Private Sub Btn_Find_Color_SC_GetWindowReady(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim BackBtn As SplitButton = ColorButton
        PlotHelpers.ConfigureSplitButtonFills(BackBtn)
        ColorButton = BackBtn
    End Sub

    ''' <summary>
    ''' Same round trip as the preset path, but through ChooseColor and without MoveToFront.
    ''' </summary>
    Private Sub Btn_Find_Color_SC_CustomButtonClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim CalColor As System.Drawing.Color
        CalColor = Drawing.Color.FromArgb(_textLine.Color)

        Dim BackBtn As System.Windows.Forms.Button = ColorButton
        PlotHelpers.ChooseColor(BackBtn, CalColor, DefaultFontSize)
        ColorButton = DirectCast(BackBtn, SplitButton)
        _textLine.Color = CalColor.ToArgb
        Refresh_Label()
    End Sub

    ''' <summary>
    ''' Only the preview is refreshed; the swatch on ColorButton is not redrawn.
    ''' </summary>
    Public Sub GhostReset()
        _textLine.Color = _defaultColor
        Refresh_Label()
    End Sub

    Private Sub Spin_Change_FontSize(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If FormLoaded = True Then
            ' Convert.ToInt32 rounds a Decimal half to even, so 10.5 is stored as 10.
            _textLine.Font.Size = Convert.ToInt32(SizeSpin.Value)
            Refresh_Label()
        End If

    End Sub
    Private Sub Spin_Change_Transp(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If FormLoaded = True Then
            _textLine.Transparency = Convert.ToInt32(TransparencySpin.Value)
            Refresh_Label()
        End If

    End Sub

    Private Sub Combo_FontStyle_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If FormLoaded = True Then
            ' A name whose Font cannot be built is replaced in Refresh_Label's Catch.
            _textLine.Font.FontName = FontComboBox.Text
            Refresh_Label()
        End If
    End Sub
    Private Sub BuildForm()
        ' A Static local in an instance method persists per form, so handlers are never added
        ' twice even if Load runs again.
        Static Built As Boolean
        If Built = False Then


            If _lastLoadState <> 0 Then
                'Hide Section
                Me.TransparencyPanel.Visible = False
            Else
                'Show Section
                Me.TransparencyPanel.Visible = True

            End If
            Built = True

            Me.Padding = New Padding(0, 0, 0, 0)

            Me.Text = _formTitle

            ' Len returns 0 for Nothing as well as for an empty string, so both show the
            ' placeholder. An ampersand is doubled, as the label would take it for a mnemonic.
            If Len(_textLine.Text) >= 1 Then
                PreviewLabel.Text = Replace(_textLine.Text, "&", "&&")
            Else
                PreviewLabel.Text = "Text"
            End If

            If _isPreviewOnly = True Then
                ColorLabel.Visible = False
                ColorButton.Visible = False
                StyleLabel.Visible = False
                BoldCheck.Visible = False
                ItalicCheck.Visible = False
                UnderlineCheck.Visible = False

                ' Size moves into the color row's place; the offsets line up the controls, e.g. a
                ' ColorLabel at top 20 puts SizeSpin at 18, FontFamilyLabel at 60 and FontComboBox
                ' at 57.
                SizeLabel.Location = ColorLabel.Location
                SizeSpin.Top = SizeLabel.Top - 2
                FontFamilyLabel.Top = SizeLabel.Top + 40
                FontComboBox.Top = FontFamilyLabel.Top - 3
            End If


            'Add all the fontfamilies
            ' Each name once and in order, as the framework lists them (Mono lists a family once for each of its
            ' fontconfig patterns, in fontconfig's order).
            Dim installedFonts As New Drawing.Text.InstalledFontCollection
            ' Sorted with the default string comparison.
            Dim FontFamilies() As String = installedFonts.Families.Select(Function(f) f.Name).Distinct().OrderBy(Function(n) n).ToArray()

            Dim myCount As Integer
            For myCount = 0 To FontFamilies.Length - 1
                FontComboBox.Items.Add(FontFamilies(myCount))
            Next

            'Wire up SplitButtons
            AddHandler ColorButton.ButtonClicked, AddressOf Btn_Find_Color_SC_ButtonClicked
            AddHandler ColorButton.CustomButtonClicked, AddressOf Btn_Find_Color_SC_CustomButtonClicked
            AddHandler ColorButton.GetWindowReady, AddressOf Btn_Find_Color_SC_GetWindowReady

            'Set Color of Btn
            Dim ColorIndex As Integer = 0
            Dim BackBtn As System.Windows.Forms.Button = ColorButton
            ' Draws the swatch in the current color before any handler is attached.
            PlotHelpers.DrawButtonPattern(ColorIndex, BackBtn, _textLine.Color)
            ColorButton = DirectCast(BackBtn, SplitButton)

            'Add handlers for Size Spin
            AddHandler SizeSpin.ValueChanged, AddressOf Spin_Change_FontSize
            ' The handler is already attached, but FormLoaded is still False, so this seeding is
            ' not written back. A stored size outside the spin's range makes NumericUpDown throw
            ' here.
            SizeSpin.Value = _textLine.Font.Size
            'Add handlers for Transparency
            AddHandler TransparencySpin.ValueChanged, AddressOf Spin_Change_Transp
            TransparencySpin.Value = _textLine.Transparency

            'Add handlers for Combo_FontStyle
            AddHandler FontComboBox.SelectedValueChanged, AddressOf Combo_FontStyle_SelectedValueChanged
            FontComboBox.Text = _textLine.Font.FontName

            'Add handlers for Checkboxes
            If _textLine.Font.Bold = 1 Then
                BoldCheck.Checked = True
            Else
                BoldCheck.Checked = False
            End If

            If _textLine.Font.Italics = 1 Then
                ItalicCheck.Checked = True
            Else
                ItalicCheck.Checked = False
            End If

            If _textLine.Font.Underline = 1 Then
                UnderlineCheck.Checked = True
            Else
                UnderlineCheck.Checked = False
            End If

            ' Click is used rather than CheckedChanged, so setting Checked above does not reach
            ' the handler.
            AddHandler BoldCheck.Click, AddressOf CheckBox_Checked2
            AddHandler ItalicCheck.Click, AddressOf CheckBox_Checked2
            AddHandler UnderlineCheck.Click, AddressOf CheckBox_Checked2

            AddHandler OkButton.Click, AddressOf Click_OK_Cancel
            AddHandler CancelButton.Click, AddressOf Click_OK_Cancel
        End If
    End Sub

    Private Sub Refresh_Label()
        Try
            ' The transparency replaces the alpha of the stored color.
            PreviewLabel.ForeColor = Color.FromArgb(AxisTextDrawing.TransparencyToAlpha(_textLine.Transparency), Color.FromArgb(_textLine.Color))
            Dim NewFontstyle As FontStyle

            'Turn all ON or OFF
            NewFontstyle = PlotHelpers.ToFontStyle(_textLine.Font.Bold, _textLine.Font.Italics, _textLine.Font.Underline)

            PreviewLabel.Font = New Drawing.Font(_textLine.Font.FontName, _textLine.Font.Size, NewFontstyle)

            Dim NewLocation As Point
            ' Centres the label in InnerPanel2; a panel 301 wide and a label 120 wide give (301 -
            ' 120) / 2 = 90.5, which CInt rounds to even, giving 90.
            NewLocation = New Point(CInt((InnerPanel2.Width - PreviewLabel.Width) / 2), CInt((InnerPanel2.Height - PreviewLabel.Height) / 2))
            PreviewLabel.Location = NewLocation

            If FormLoaded = False Then
                ShadowLabel.ForeColor = PreviewLabel.ForeColor
                ShadowLabel.Font = PreviewLabel.Font
                ShadowLabel.Text = PreviewLabel.Text
                ShadowLabel.Location = NewLocation
            End If

            ' Runs on every refresh, including the first one while FormLoaded is still False.
            AxisTextDrawing.ApplyTextLine(FormLoaded, _previewState, _textLine)

        Catch ex As Exception
            ' Falls back to the font name held in resource 11 and rebuilds the font. The
            ' relocation and ApplyTextLine are skipped on this path, and an exception thrown here
            ' leaves the method.
            _textLine.Font.FontName = StringTable5.GetResourceId(11)
            Dim NewFontstyle As FontStyle
            NewFontstyle = PlotHelpers.ToFontStyle(_textLine.Font.Bold, _textLine.Font.Italics, _textLine.Font.Underline)
            PreviewLabel.Font = New Drawing.Font(_textLine.Font.FontName, _textLine.Font.Size, NewFontstyle)

            If FormLoaded = False Then
                ShadowLabel.ForeColor = PreviewLabel.ForeColor
                ShadowLabel.Font = PreviewLabel.Font
                ShadowLabel.Text = PreviewLabel.Text

            End If
        End Try

    End Sub

    Private Sub TextFormatFrm_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        ' e.Cancel stays False, so the form's usual help-button handling still follows.
        LabelFormatter.ApplyLabelTemplate("Text_Viewer", 0)
    End Sub

End Class
End Namespace
