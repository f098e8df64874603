' Lays out this shape dialog's editing controls for four shape types, lets the user switch type
' through a column of tab-like buttons, and writes the chosen settings back to Symbol.Shape on OK.
' BuildShapeButtons creates the buttons once and marks the one for ShapeType. A left mouse-down on
' another button, or a selection change in ScaleComboBox or UnitComboBox, runs RefreshPanels and
' RenderSymbolGrid and then resets LoadState and RefreshState. RefreshPanels sets LoadState to 1
' and never clears it, so every caller must put it back to 0 or later refreshes are skipped.
' OnOkClick clears Cancelled and stores the per-type fields, while Cancel only closes.
Option Explicit On
Imports Charting
Imports Controls

Namespace PASS_2010
Partial Public NotInheritable Class ShapeFrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows, hides, places and labels the input controls for the current ShapeType, and places
    ''' them with ScreenLayoutHelper so the fixed coordinates follow the screen scaling. A ShapeType
    ''' outside 0 to 3 matches no case, so it only sets LoadState and leaves the layout as it was.
    ''' </summary>
    Private Sub RefreshPanels()
        ' LoadState acts as a re-entrancy latch: a second call made while it is still 1 does
        ' nothing until a caller resets it to 0.
        If LoadState = 1 Then
            Exit Sub
        Else
            LoadState = 1
        End If
        Select Case ShapeType
            ' Type 0 hides the inputs panel and every editing control, leaving only the symbols
            ' panel and the read panel.
            Case 0
                TitlePanel.LabelText = StringTable5.GetResourceId(289941)
                InputsPanel.Visible = False
                SymbolsPanel.Visible = True
                SectionUnderline.LabelText = StringTable5.GetResourceId(282959)
                CaptionLabel.Visible = False
                ReadPanel().Visible = True
                ValueLabel.Visible = False
                ShapeComboBox.Visible = False
                ColorComboBox.Visible = False
                StyleComboBox.Visible = False
                Label01.Visible = False
                ReadSpinBox().Visible = False
                NotesTextBox.Visible = False
                ScaleComboBox.Visible = False
                UnitComboBox.Visible = False
                Button20.Text = ""
            Case 1
                ' Type 1 puts ScaleComboBox in the first row at scaled (107, 30) and ShapeComboBox
                ' in the second row at (107, 64).
                With ScaleComboBox
                    .Left = ScreenLayoutHelper.ScaleX(107)
                    .Top = ScreenLayoutHelper.ScaleY(30)
                    .Visible = True
                End With
                TitlePanel.LabelText = StringTable5.GetResourceId(289954)
                InputsPanel.Visible = True
                TitleUnderline.LabelText = StringTable5.GetResourceId(289975)
                SectionUnderline.LabelText = StringTable5.GetResourceId(290020)
                SymbolsPanel.Visible = True
                UnitComboBox.Visible = False
                With CaptionLabel
                    .Left = ScreenLayoutHelper.ScaleX(5)
                    .Top = ScreenLayoutHelper.ScaleY(33)
                    .Text = StringTable5.GetResourceId(288805)
                    .Visible = True
                End With
                ReadPanel().Visible = True
                ColorComboBox.Visible = False
                StyleComboBox.Visible = False
                ShapeComboBox.Left = ScreenLayoutHelper.ScaleX(107)
                ShapeComboBox.Top = ScreenLayoutHelper.ScaleY(64)
                ' The scale selection decides the second row. Indexes 0 to 6 and 9 hide it. Index
                ' 10 also shows Label01 and the spin box. Any other index shows only ValueLabel
                ' and ShapeComboBox, including 7, 8 and -1 when nothing is selected.
                Select Case ScaleComboBox.SelectedIndex
                    Case 0, 1, 2, 3, 4, 5, 6, 9
                        Label01.Visible = False
                        ReadSpinBox().Visible = False
                        ValueLabel.Visible = False
                        ShapeComboBox.Visible = False
                    Case 10
                        Label01.Visible = True
                        ReadSpinBox().Visible = True
                        With ValueLabel
                            .Left = ScreenLayoutHelper.ScaleX(5)
                            .Top = ScreenLayoutHelper.ScaleY(67)
                            .Text = StringTable5.GetResourceId(288929)
                            .Visible = True
                        End With
                        ShapeComboBox.Visible = True
                    Case Else
                        Label01.Visible = False
                        ReadSpinBox().Visible = False
                        With ValueLabel
                            .Left = ScreenLayoutHelper.ScaleX(5)
                            .Top = ScreenLayoutHelper.ScaleY(67)
                            .Text = StringTable5.GetResourceId(288929)
                            .Visible = True
                        End With
                        ShapeComboBox.Visible = True
                End Select
                NotesTextBox.Visible = False
                ReadPanel().Visible = True
                Button20.Text = ""
            Case 2
                TitlePanel.LabelText = StringTable5.GetResourceId(290057)
                InputsPanel.Visible = True
                TitleUnderline.LabelText = StringTable5.GetResourceId(290076)
                SymbolsPanel.Visible = True
                SectionUnderline.LabelText = StringTable5.GetResourceId(290020)
                ' Type 2 uses UnitComboBox in the first row and StyleComboBox in the second row,
                ' in the same places that type 1 uses for its controls.
                With UnitComboBox
                    .Left = ScreenLayoutHelper.ScaleX(107)
                    .Top = ScreenLayoutHelper.ScaleY(30)
                    .Visible = True
                End With
                ScaleComboBox.Visible = False
                With CaptionLabel
                    .Left = ScreenLayoutHelper.ScaleX(5)
                    .Top = ScreenLayoutHelper.ScaleY(33)
                    .Text = StringTable5.GetResourceId(290113)
                    .Visible = True
                End With
                ReadPanel().Visible = True
                With ValueLabel
                    .Left = ScreenLayoutHelper.ScaleX(5)
                    .Top = ScreenLayoutHelper.ScaleY(67)
                    .Text = StringTable5.GetResourceId(288929)
                    .Visible = True
                End With
                ShapeComboBox.Visible = False
                ColorComboBox.Visible = False
                With StyleComboBox
                    .Left = ScreenLayoutHelper.ScaleX(107)
                    .Top = ScreenLayoutHelper.ScaleY(64)
                    .Visible = True
                End With
                Label01.Visible = False
                ReadSpinBox().Visible = False
                NotesTextBox.Visible = False
                ReadPanel().Visible = True
                Button20.Text = ""
                ' This check comes after StyleComboBox and ValueLabel are made visible, so it
                ' overrides them. Unit indexes 1, 2 and 5 hide the second row, and any other index
                ' keeps it visible.
                Select Case UnitComboBox.SelectedIndex
                    Case 1, 2, 5
                        ValueLabel.Visible = False
                        StyleComboBox.Visible = False
                    Case Else
                        ValueLabel.Visible = True
                        StyleComboBox.Visible = True
                End Select
            Case 3
                ' Type 3 puts NotesTextBox in the first row and ColorComboBox in the second row,
                ' both at the same scaled x of 107, and hides the symbols panel and the read
                ' panel.
                Dim tempint As Integer = ScreenLayoutHelper.ScaleX(107)
                With CaptionLabel
                    .Left = ScreenLayoutHelper.ScaleX(5)
                    .Top = ScreenLayoutHelper.ScaleY(33)
                    .Text = StringTable5.GetResourceId(290132)
                    .Visible = True
                End With
                With ValueLabel
                    .Left = ScreenLayoutHelper.ScaleX(5)
                    .Top = ScreenLayoutHelper.ScaleY(67)
                    .Text = StringTable5.GetResourceId(288929)
                    .Visible = True
                End With
                TitlePanel.LabelText = StringTable5.GetResourceId(278100)
                InputsPanel.Visible = True
                TitleUnderline.LabelText = StringTable5.GetResourceId(290143)
                SymbolsPanel.Visible = False
                ShapeComboBox.Visible = False
                With ColorComboBox
                    .Left = tempint
                    .Top = ScreenLayoutHelper.ScaleY(64)
                    .Visible = True
                End With
                StyleComboBox.Visible = False
                Label01.Visible = False
                ReadSpinBox().Visible = False
                With NotesTextBox
                    .Left = tempint
                    .Top = ScreenLayoutHelper.ScaleY(30)
                    .Visible = True
                End With
                ReadPanel().Visible = False
                ScaleComboBox.Visible = False
                UnitComboBox.Visible = False
                Button20.Text = ""
        End Select
    End Sub

    ''' <summary>
    ''' Runs only after initialisation, so the scale list can be filled at load time without
    ''' triggering a refresh. After RefreshPanels it clears LoadState so the next refresh is not
    ''' blocked.
    ''' </summary>
    Private Sub OnFormRefreshRequested(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ScaleComboBox.SelectedIndexChanged
        If IsInitialized = False Then
            Exit Sub
        End If
        RefreshPanels()
        LoadState = 0
        RenderSymbolGrid()
        RefreshState = 0
    End Sub

    ''' <summary>
    ''' Same sequence as the scale handler, driven by the unit list, which is the first-row input
    ''' for type 2.
    ''' </summary>
    Private Sub OnShapeRefreshRequested(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles UnitComboBox.SelectedIndexChanged
        If IsInitialized = False Then
            Exit Sub
        End If
        RefreshPanels()
        LoadState = 0
        RenderSymbolGrid()
        RefreshState = 0
    End Sub

    ''' <summary>
    ''' Writes ShapeType and the three type-specific fields into Symbol.Shape, zeroing the fields
    ''' the chosen type does not use, then clears Cancelled and closes the form.
    ''' </summary>
    Private Sub OnOkClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Btn_OK.Click
        Cancelled = False
        Symbol.Shape.ShapeType = ShapeType
        Select Case ShapeType
            Case 0
                Symbol.Shape.CodePage = 0
                Symbol.Shape.CharacterSet = 0
                Symbol.Shape.Alphabet = 0
            Case 1
                ' For type 1 the scale index is stored as CharacterSet, and CodePage is taken from
                ' the spin box only when that index is 10. For example, index 10 with a spin value
                ' of 5 stores CodePage 5, while index 7 stores CodePage 0.
                Symbol.Shape.CharacterSet = ScaleComboBox.SelectedIndex
                If Symbol.Shape.CharacterSet = 10 Then
                    Symbol.Shape.CodePage = CInt(ReadSpinBox().Value)
                Else
                    Symbol.Shape.CodePage = 0
                End If
                Symbol.Shape.Alphabet = 0
            Case 2
                Symbol.Shape.Alphabet = UnitComboBox.SelectedIndex
                Symbol.Shape.CodePage = 0
                Symbol.Shape.CharacterSet = 0
            Case 3
                Symbol.Shape.CodePage = 0
                Symbol.Shape.CharacterSet = 0
                Symbol.Shape.Alphabet = 0
        End Select
        ' A ShapeType outside 0 to 3 matches no case, so CodePage, CharacterSet and Alphabet keep
        ' whatever values they held before.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closes without touching Cancelled, so the caller sees whatever value Cancelled already held.
    ''' </summary>
    Private Sub OnCancelClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Btn_Cancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Rebuilds the preview symbol with fill 21 from the global chart settings and a black border,
    ''' draws it into PictureBox02's image, then passes the shape on through ApplyShape. The New
    ''' FillStructure is replaced at once by the DeepClone result.
    ''' </summary>
    Private Sub ApplyFillAndImage()
        Dim tempFillStruc As New Charting2.FillStructure
        tempFillStruc = AppHelpers.DeepClone(AppGlobals.ChartSettings.Fills(21))
        Symbol.Fill = tempFillStruc
        Symbol.BorderColor = Color.Black
        Symbol.Shape.Value = -999
        ' The font name comes from the text of ColorComboBox, which is the second-row input for
        ' type 3.
        Symbol.Shape.FontName = ColorComboBox.Text
        AxisTextDrawing.DrawSymbolByShape(0, Symbol, PictureBox02.Image)
        AxisTextDrawing.ApplyShape(IsFillEnabled, SymbolIndex, Symbol.Shape)
    End Sub

    ''' <summary>
    ''' Copies the notes text into the shape before ApplyFillAndImage redraws the symbol, so the
    ''' preview shows the current text.
    ''' </summary>
    Private Sub OnShapeTextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Symbol.Shape.Text = NotesTextBox.Text
        ApplyFillAndImage()
    End Sub

    ''' <summary>
    ''' Creates ButtonCount buttons only before initialisation, then selects the button for
    ''' ShapeType on every call.
    ''' </summary>
    Private Sub BuildShapeButtons()
        Me.MainSplitContainer.IsSplitterFixed = True
        If IsInitialized = False Then
            ReDim Buttons(ButtonCount - 1)
            Dim X As Integer
            ' The loop runs from the highest index down, so button 0 is the last control added to
            ' ContentPanel. With top docking, the last control added sits at the top.
            For X = ButtonCount - 1 To 0 Step -1
                Buttons(X) = New ButtonOrange()
                With Buttons(X)
                    .Dock = DockStyle.Top
                    .Height = 26
                    .TextAlign = ContentAlignment.MiddleLeft
                    ' Only the selected type is a tab stop, as OnButtonMouseDown keeps it.
                    .TabStop = False
                    ' Only indexes 0 to 3 get a caption, and each uses the same resource as the
                    ' TitlePanel caption for that shape type in RefreshPanels.
                    Select Case X
                        Case 0
                            .Text = StringTable5.GetResourceId(289941)
                        Case 1
                            .Text = StringTable5.GetResourceId(289954)
                        Case 2
                            .Text = StringTable5.GetResourceId(290057)
                        Case 3
                            .Text = StringTable5.GetResourceId(278100)
                    End Select
                    AddHandler .MouseDown, AddressOf OnButtonMouseDown
                End With
                ContentPanel.Controls.Add(Buttons(X))
            Next
        End If
        ' A ShapeType above 3 falls back to 0 so that it can index one of the four captioned
        ' buttons.
        If ShapeType > 3 Then ShapeType = 0
        _orangeButton = Buttons(ShapeType)
        _orangeButton.BackgroundImage = Nothing
        _orangeButton.IsSelected = True
        _orangeButton.TabStop = True
    End Sub

    ''' <summary>
    ''' Handles only the left mouse button, and ignores a press on the button that is already
    ''' selected.
    ''' </summary>
    Private Sub OnButtonMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Left
                Dim tabsender As ButtonOrange = CType(sender, ButtonOrange)
                If Not tabsender Is _orangeButton Then
                    _orangeButton.IsSelected = False
                    _orangeButton.TabStop = False
                    tabsender.IsSelected = True
                    tabsender.TabStop = True
                    ' The result of Focus is not used.
                    Dim SuccessValue As Boolean = tabsender.Focus
                    _orangeButton = tabsender
                    ' The type is the clicked button's position in Buttons, which matches the case
                    ' numbers used in RefreshPanels and OnOkClick.
                    ShapeType = Array.IndexOf(Buttons, sender)
                    ' Processes pending window messages so the change in selection can be shown
                    ' before the panels are rebuilt.
                    Application.DoEvents()
                    RefreshPanels()
                    RenderSymbolGrid()
                    ' The panels and grid have already been refreshed by this point, so clearing
                    ' the flags here lets the next change refresh again.
                    LoadState = 0
                    RefreshState = 0
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Focus is set in Shown rather than at load time because a control can only take focus once it
    ''' is visible.
    ''' </summary>
    Private Sub OnSelectedButtonEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim SuccessVal As Boolean = _orangeButton.Focus
    End Sub

End Class
End Namespace
