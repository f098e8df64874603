Imports System.Drawing
Imports System.Windows.Forms
Imports Charting

Public Class ShapesTests
    Inherits WithOwnFolder

    ' The dialogs' OK files fills and gradients in lists that are written to the settings file; tool tips whose text
    ' is a hidden text are looked up in the help tables.
    Public Sub New()
        LicenseChecker.InitializeTables()
        PlotParameterReader.InitializeFills()
        PlotHelpers.InitializeSymbolTables()
        EmptyHelpTables()
    End Sub

    ' The fill-colour dialog, opened on a gradient fill as PlotHelpers.EditFill opens it, draws its two
    ' separator lines, and a stop that takes the focus moves the preview circle under it in the stop's
    ' colour (FillColorFrm.SetColorStop).
    <Fact>
    Public Sub FillDialogCircleFollowsTheSelectedStop()
        Dim dialog As PASS_2010.FillColorFrm = MyServices.Forms.GetFillColorForm()
        Try
            dialog._fill = CType(AppHelpers.DeepClone(AppGlobals.ChartSettings.Fills(41)), Charting2.FillStructure)
            dialog.Show()
            Dim lastStop As Control = dialog.FillPanel.Controls.OfType(Of Button)().OrderBy(Function(b) b.Left).Last()
            lastStop.Focus()
            Application.DoEvents()
            Dim container As Control = dialog.DrawingContainer
            Using bmp As New Bitmap(container.Width, container.Height)
                container.DrawToBitmap(bmp, New Rectangle(Point.Empty, bmp.Size))
                Assert.Equal(Color.DarkGray.ToArgb, bmp.GetPixel(150, 7).ToArgb)
                Assert.Equal(Color.WhiteSmoke.ToArgb, bmp.GetPixel(150, 9).ToArgb)
                Assert.Equal(lastStop.BackColor.ToArgb, bmp.GetPixel(lastStop.Left + 8, 23).ToArgb)
                Assert.NotEqual(lastStop.BackColor.ToArgb, bmp.GetPixel(24, 23).ToArgb)
            End Using
        Finally
            dialog.Dispose()
        End Try
    End Sub

    ' The fill-colour dialog's angle ring, as DrawGradientPreview draws it in its 128-pixel box (marks 10 pixels wide
    ' on a ring 104 wide from x0 = 10): a press on the top mark, centred at (62, 10), turns the gradient to 90 degrees,
    ' and one on the right mark, at (114, 62), to 0.
    <Fact>
    Public Sub FillDialogAngleRingPressTakesTheMarksAngle()
        Dim dialog As PASS_2010.FillColorFrm = MyServices.Forms.GetFillColorForm()
        Dim savedPointer As Point = Cursor.Position
        Dim angles As New List(Of Integer)
        Try
            dialog._fill = CType(AppHelpers.DeepClone(AppGlobals.ChartSettings.Fills(41)), Charting2.FillStructure)
            dialog.Show()
            Dim ring As PictureBox = dialog.ColorPreviewBox
            For Each mark As Point In {New Point(62, 10), New Point(114, 62)}
                Cursor.Position = ring.PointToScreen(mark)
                Dim press As New MouseEventArgs(MouseButtons.Left, 1, mark.X, mark.Y, 0)
                CallHidden(ring, "OnMouseDown", press)
                CallHidden(ring, "OnMouseUp", press)
                angles.Add(CInt(Math.Round(dialog.FirstSpinBox.Value)))
            Next
        Finally
            Cursor.Position = savedPointer
            dialog.Dispose()
        End Try
        Assert.Equal({90, 0}, angles)
    End Sub

    ' The symbol dialog, opened as PlotHelpers.EditShape opens it on a character symbol: another
    ' character set and code page chosen, a symbol clicked, OK hands the set, page and symbol back.
    <Fact>
    Public Sub SymbolDialogHandsBackTheChosenSetAndSymbol()
        Dim shape As Charting2.ShapeStructure
        shape.ShapeType = 1
        shape.FontName = "Arial"
        Dim picked As String = Nothing
        Using timer As New Timer With {.Interval = 300}
            AddHandler timer.Tick, Sub()
                                       Dim dialog = Application.OpenForms.OfType(Of PASS_2010.ShapeFrm)().FirstOrDefault()
                                       If dialog Is Nothing OrElse Not dialog.Visible Then Exit Sub
                                       timer.Stop()
                                       dialog.ScaleComboBox.SelectedIndex = 10
                                       dialog.ReadSpinBox.Value = 3
                                       Dim symbol As Button = dialog.ReadPanel.Controls.OfType(Of Button)().First(Function(b) b.Visible AndAlso CInt(b.Tag) > 60)
                                       picked = CStr(symbol.Tag)
                                       symbol.PerformClick()
                                       dialog.Btn_OK.PerformClick()
                                       If dialog.Visible Then dialog.Close()
                                   End Sub
            timer.Start()
            EditShapeWithThePointerOffTheGrid(shape)
        End Using
        Assert.Equal(10, shape.CharacterSet)
        Assert.Equal(3, shape.CodePage)
        Assert.Equal(CInt(picked), shape.Value)
    End Sub

    ' The symbol dialog, opened as PlotHelpers.EditShape opens it on a character symbol of the set with a code page
    ' (10) on a screen the start scales (144 DPI: 1.03 * 144 / 120), shows its three rows of boxes apart and inside
    ' its window, as RefreshPanels places them for the scaled form.
    <Fact>
    Public Sub ScaledSymbolDialogOpensWithItsRowsApart()
        Dim shape As Charting2.ShapeStructure
        shape.ShapeType = 1
        shape.CharacterSet = 10
        shape.FontName = "Arial"
        Dim overlaps As New List(Of String)
        Dim dialog As PASS_2010.ShapeFrm = My.Forms.ShapeFrm
        AddHandler dialog.Shown, Sub()
                                     Dim boxes As Control() = {dialog.ScaleComboBox, dialog.ShapeComboBox, dialog.ReadSpinBox}
                                     For Each box In boxes
                                         If Not box.Visible OrElse Not InsideWindow(box) Then overlaps.Add(box.Name)
                                         overlaps.AddRange(boxes.Where(Function(other) other IsNot box AndAlso other.Bounds.IntersectsWith(box.Bounds)).Select(Function(other) box.Name & "/" & other.Name))
                                     Next
                                     dialog.Btn_Cancel.PerformClick()
                                     dialog.BeginInvoke(New MethodInvoker(Sub() If dialog.Visible Then dialog.Close()))
                                 End Sub
        AppGlobals.AnalysisData.ScaleFactorX = 1.236
        AppGlobals.AnalysisData.ScaleFactorY = 1.236
        AppGlobals.AnalysisData.ScalingActive = True
        Try
            EditShapeWithThePointerOffTheGrid(shape)
        Finally
            AppGlobals.AnalysisData.ScalingActive = False
            AppGlobals.AnalysisData.ScaleFactorX = 1
            AppGlobals.AnalysisData.ScaleFactorY = 1
        End Try
        Assert.Empty(overlaps)
    End Sub

    ' The symbol dialog, opened as PlotHelpers.EditShape opens it on a character symbol of the set with a code page (10),
    ' shows the characters of the set (RenderSymbolGrid) and the code page's box and label (RefreshPanels) inside its
    ' window, where each can be reached, and the headings whose texts RefreshPanels sets for the type (the inputs' and
    ' the symbol grid's) whole inside its window, over the code page's row; with each type that shows inputs, Tab from
    ' the selected type walks them from the top down as RefreshPanels lays out their rows (the code page's row last),
    ' each in sight, and then leaves the inputs.
    <Fact>
    Public Sub SymbolDialogShowsItsCharactersAndHeadingsAndTabWalksTheInputsInSightFromTheTop()
        Dim shape As Charting2.ShapeStructure
        shape.ShapeType = 1
        shape.CharacterSet = 10
        shape.FontName = "Arial"
        Dim whole As New List(Of String)
        Dim walks As New List(Of String)
        Dim shown, outside As New List(Of String)
        Dim dialog As PASS_2010.ShapeFrm = My.Forms.ShapeFrm
        AddHandler dialog.Shown, Sub()
                                     For Each symbol As Control In dialog.ReadPanel.Controls.Cast(Of Control)().Concat(New Control() {dialog.ReadSpinBox, dialog.Label01}).Where(Function(b) b.Visible)
                                         shown.Add(symbol.Name)
                                         If Not InsideWindow(symbol) Then outside.Add(symbol.Name)
                                     Next
                                     For Each heading In {dialog.TitleUnderline, dialog.SectionUnderline}
                                         If heading.Visible AndAlso InsideWindow(heading) AndAlso heading.Height >= heading.Font.Height AndAlso
                                             Not heading.Parent.RectangleToScreen(heading.Bounds).IntersectsWith(dialog.InputsPanel.RectangleToScreen(dialog.ReadSpinBox.Bounds)) Then whole.Add(heading.LabelText)
                                     Next
                                     Dim buttons = CType(GetHidden(dialog, "Buttons"), Controls.ButtonOrange())
                                     For Each typeButton In {buttons(2), buttons(3), buttons(1)}
                                         CallHidden(dialog, "OnButtonMouseDown", typeButton, New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0))
                                         Dim walked As New List(Of String)
                                         Dim current As Control = typeButton
                                         Do
                                             dialog.SelectNextControl(current, True, True, True, True)
                                             current = Descendants(dialog).First(Function(c) c.Focused)
                                             If Not dialog.InputsPanel.Contains(current) OrElse walked.Count = 5 Then Exit Do
                                             Dim input As Control = If(TypeOf current.Parent Is UpDownBase, current.Parent, current)
                                             walked.Add(input.Name & If(InsideWindow(input), "", " (out of sight)"))
                                         Loop
                                         walks.Add(String.Join(" ", walked))
                                     Next
                                     dialog.Btn_Cancel.PerformClick()
                                     dialog.BeginInvoke(New MethodInvoker(Sub() If dialog.Visible Then dialog.Close()))
                                 End Sub
        EditShapeWithThePointerOffTheGrid(shape)
        Assert.Contains("Label01", shown)
        Assert.Empty(outside)
        Assert.Equal({"289975", "290020"}, whole)
        Assert.Equal({"UnitComboBox StyleComboBox", "NotesTextBox ColorComboBox", "ScaleComboBox ShapeComboBox ReadSpinBox"}, walks)
    End Sub

    ' The symbol dialog, opened as PlotHelpers.EditShape opens it: Up and Down are left to the focused control,
    ' such as the code page's box, and move the selection among the side buttons only while the selected one has
    ' focus (ProcessCmdKey); the shape type reached that way comes back on OK.
    <Fact>
    Public Sub SymbolDialogArrowKeysReachTheFocusedBox()
        Dim shape As Charting2.ShapeStructure
        shape.ShapeType = 1
        shape.CharacterSet = 10
        shape.FontName = "Arial"
        Dim keptByTheBox, takenBySideButton As Boolean
        Dim dialog As PASS_2010.ShapeFrm = My.Forms.ShapeFrm
        Dim press = Function(key As Keys) CBool(CallHidden(dialog, "ProcessCmdKey", New Message, key))
        AddHandler dialog.Shown, Sub()
                                     dialog.ReadSpinBox.Focus()
                                     keptByTheBox = Not press(Keys.Up)
                                     dialog.ContentPanel.Controls.OfType(Of Controls.ButtonOrange)().Single(Function(b) b.IsSelected).Focus()
                                     takenBySideButton = press(Keys.Down)
                                     dialog.Btn_OK.PerformClick()
                                     dialog.BeginInvoke(New MethodInvoker(Sub() If dialog.Visible Then dialog.Close()))
                                 End Sub
        EditShapeWithThePointerOffTheGrid(shape)
        Assert.True(keptByTheBox)
        Assert.True(takenBySideButton)
        Assert.Equal(2, shape.ShapeType)
    End Sub

    ' The symbol dialog's side buttons, made as it loads (BuildShapeButtons), are out of the tab order but the
    ' selected one, as choosing a type leaves them: Tab from the selected type went on to the types not yet chosen,
    ' which no key chooses.
    <Fact>
    Public Sub SymbolDialogSideButtonsTabStopAtTheSelectedTypeOnly()
        Dim shape As Charting2.ShapeStructure
        shape.ShapeType = 1
        shape.CharacterSet = 10
        shape.FontName = "Arial"
        Dim stops() As Boolean = Nothing
        Dim dialog As PASS_2010.ShapeFrm = My.Forms.ShapeFrm
        AddHandler dialog.Shown, Sub()
                                     stops = CType(GetHidden(dialog, "Buttons"), Controls.ButtonOrange()).Select(Function(b) b.TabStop).ToArray()
                                     dialog.Btn_Cancel.PerformClick()
                                     dialog.BeginInvoke(New MethodInvoker(Sub() If dialog.Visible Then dialog.Close()))
                                 End Sub
        EditShapeWithThePointerOffTheGrid(shape)
        Assert.Equal({False, True, False, False}, stops)
    End Sub

    ' Opens the symbol dialog as PlotHelpers.EditShape does, with the pointer off the symbol grid: a symbol's tool
    ' tip is a hidden text followed by the symbol's number, which the tip formatter reads as a help-table id out of
    ' range.
    Private Shared Sub EditShapeWithThePointerOffTheGrid(ByRef shape As Charting2.ShapeStructure)
        Dim savedPointer As Point = Cursor.Position
        Cursor.Position = New Point(Screen.PrimaryScreen.Bounds.Right - 1, Screen.PrimaryScreen.Bounds.Bottom - 1)
        Try
            PlotHelpers.EditShape(New Button, shape, "", 1)
        Finally
            Cursor.Position = savedPointer
        End Try
    End Sub

    ' Whether the whole control lies inside the client area of each of its containers up to the window.
    Private Shared Function InsideWindow(ByVal ctl As Control) As Boolean
        Dim area As Rectangle = ctl.Parent.RectangleToScreen(ctl.Bounds)
        Dim container As Control = ctl.Parent
        While container IsNot Nothing
            If Not container.RectangleToScreen(container.ClientRectangle).Contains(area) Then Return False
            container = container.Parent
        End While
        Return True
    End Function

    ' The fill-colour dialog as PlotHelpers.EditFill opens it from a chart editor's fill button: a gradient
    ' fill made solid with its radio button comes back to the caller when OK is pressed, and stays as it
    ' was when Close is pressed.
    <Fact>
    Public Sub FillDialogHandsTheChangedFillBackOnOkOnly()
        PlotParameterReader.InitializeGradients()
        Dim fill As Charting2.FillStructure = CType(AppHelpers.DeepClone(AppGlobals.ChartSettings.Fills(41)), Charting2.FillStructure)
        Assert.Equal(2, fill.BrushType)

        EditFillPressing(fill, False)
        Assert.Equal(2, fill.BrushType)
        EditFillPressing(fill, True)
        Assert.Equal(1, fill.BrushType)
    End Sub

    ' The fill dialog's save button opens SaveFillFrm on the dialog's fill, with the keyboard on its grid's selected
    ' square, where its keys start (it opened on OK, so the first Tab stayed there); its OK keeps the fill in the
    ' first saved-fill slot, in the list that the settings file writes and the fill presets offer.
    <Fact>
    Public Sub SavedFillGoesToTheSavedFillList()
        Dim dialog As PASS_2010.FillColorFrm = MyServices.Forms.GetFillColorForm()
        Try
            dialog._fill = CType(AppHelpers.DeepClone(AppGlobals.ChartSettings.Fills(41)), Charting2.FillStructure)
            dialog.Show()
            Dim saveDialog As PASS_2010.SaveFillFrm = MyServices.DialogFactory.GetSaveFillFrm()
            Dim focused As String = Nothing
            AddHandler saveDialog.Shown, Sub()
                                             focused = saveDialog.ActiveControl.Name
                                             saveDialog.OKBtn.PerformClick()
                                         End Sub
            dialog.CancelButton.PerformClick()
            Assert.Equal("SavedColor1", focused)
            Assert.Equal(PlotParameterReader.SerializeFill(dialog._fill), PlotParameterReader.SerializeFill(AppGlobals.ChartSettings.ExtraFills(1)))
        Finally
            dialog.Dispose()
        End Try
    End Sub

    ' Opens the dialog through EditFill, picks the solid fill once it shows, then presses OK or Close; a
    ' dialog still open after that is closed, so that an OK that does nothing fails the test, not hangs it.
    Private Sub EditFillPressing(ByRef fill As Charting2.FillStructure, ByVal ok As Boolean)
        Dim dialog As PASS_2010.FillColorFrm = MyServices.Forms.GetFillColorForm()
        AddHandler dialog.Shown, Sub()
                                     dialog.SecondRadioButton.PerformClick()
                                     If ok Then dialog.ThirdButton.PerformClick() Else dialog.FourthButton.PerformClick()
                                     dialog.BeginInvoke(New MethodInvoker(Sub() If dialog.Visible Then dialog.Close()))
                                 End Sub
        PlotHelpers.EditFill(New Controls.SplitButton, fill, 0)
    End Sub

    ' The symbol dialog's text symbols, character set 8 (punctuation in the chosen font, each button drawn as ChrW of
    ' its code): no button shows a control character, which the font draws as a box of hex digits.
    <Fact>
    Public Sub PunctuationSymbolButtonsShowNoControlCharacter()
        Dim buttons = Enumerable.Range(0, 256).Select(Function(i) New Button).ToArray()
        PlotHelpers.ConfigureSymbolButtons(1, 8, SystemFonts.DefaultFont.Name, 0, buttons)
        Dim shown = buttons.Where(Function(b) b.Visible).Select(Function(b) CInt(b.Tag)).ToList()
        Assert.Equal(48, shown.Count)
        Assert.DoesNotContain(shown, Function(code) Char.IsControl(ChrW(code)))
    End Sub
End Class
