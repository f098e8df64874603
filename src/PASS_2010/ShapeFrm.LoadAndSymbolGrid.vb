' Sets up the symbol-picker form and keeps its grid of 256 symbol buttons in step with the current
' symbol's shape. On load it copies Symbol.Shape into the combo boxes and spin box, fills three
' font lists, indexes the grid buttons by the number in their names, and draws the grid and the
' preview. Font, list and spin-box changes redraw the grid through RenderSymbolGrid. A button
' click writes that button's tag and matching font back into Symbol.Shape and passes the shape to
' AxisTextDrawing.ApplyShape. RenderSymbolGrid sets RefreshState to 1 and skips its work while it
' is 1, so each caller here sets it back to 0 afterwards.
Imports Charting
Imports Controls

Namespace PASS_2010
Partial Public NotInheritable Class ShapeFrm
    Inherits Form

    Friend WithEvents TextBoxText As TextBoxNC
    Friend WithEvents InputsPanel As PanelNC
    Friend WithEvents PanelSymbols As PanelNC
    Friend WithEvents BlueBorderPanel3 As PanelBlueBorder
    Friend WithEvents BlueBorderPanel4 As PanelBlueBorder

    ''' <summary>
    ''' Copies the symbol's shape settings into the controls before any grid drawing, because
    ''' RenderSymbolGrid reads its inputs from these controls.
    ''' </summary>
    Private Sub HandleFormLoad(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Dim i, j As Integer
        Dim B As Button
        Dim H_CNT As Integer
        _offsetX = 0
        ScaleComboBox.SelectedIndex = Symbol.Shape.CharacterSet
        ' A code page is kept only for character set 10; every other set stores 0 in both the
        ' field and the spin box.
        If Symbol.Shape.CharacterSet = 10 Then
            _codePage = Symbol.Shape.CodePage
            ReadSpinBox.Value = Symbol.Shape.CodePage
        Else
            _codePage = 0
            ReadSpinBox.Value = 0
        End If

        UnitComboBox.SelectedIndex = Symbol.Shape.Alphabet

        ShapeType = Symbol.Shape.ShapeType

        Call BuildShapeButtons()

        ' Each name once and in order, as the framework lists them (Mono lists a family once for each of its
        ' fontconfig patterns, in fontconfig's order).
        Dim FontsInstalled As New System.Drawing.Text.InstalledFontCollection
        Dim MyFontArray As String() = FontsInstalled.Families.Select(Function(f) f.Name).Distinct().OrderBy(Function(n) n).ToArray()
        Dim JJ As Integer

        For JJ = 0 To MyFontArray.Length - 1
            ' The three font lists receive the same names in the same order; the returned indexes
            ' are not used.
            i = ShapeComboBox.Items.Add(MyFontArray(JJ))
            j = ColorComboBox.Items.Add(MyFontArray(JJ))
            Dim k As Integer = StyleComboBox.Items.Add(MyFontArray(JJ))
        Next
        Dim First4Characters As String = Symbol.Shape.FontName.Substring(0, 4)
        ' A stored font name whose first four characters match resource 289878 is shown in all
        ' three lists as resource 28276 rather than as itself.
        Select Case First4Characters
            Case StringTable5.GetResourceId(289878)
                ShapeComboBox.Text = StringTable5.GetResourceId(28276)
                ColorComboBox.Text = StringTable5.GetResourceId(28276)
                StyleComboBox.Text = StringTable5.GetResourceId(28276)
            Case Else
                ShapeComboBox.Text = Symbol.Shape.FontName
                ColorComboBox.Text = Symbol.Shape.FontName
                StyleComboBox.Text = Symbol.Shape.FontName
        End Select
        NotesTextBox.Text = Symbol.Shape.Text
        ' Joined once the box holds the shape's text, so filling it does not turn the shape into a text symbol.
        AddHandler NotesTextBox.TextChanged, AddressOf OnShapeTextChanged
        ' Gives slots 0 to 255. Each button's slot is the number after the first eight characters
        ' of its name, so a name ending in "37" after that prefix lands in slot 37.
        ReDim _symbolButtons(255)
        For Each B In ReadPanel.Controls
            j = CInt(B.Name.Remove(0, 8))
            _symbolButtons(j) = B
            AddHandler B.Click, AddressOf HandleSymbolClick
            AddHandler B.MouseEnter, AddressOf ShowButtonTooltip
        Next B
        ToolTipStyler.ConfigureToolTip(HelpToolTip, Me)
        ' RefreshState is cleared before the render so the guard in RenderSymbolGrid lets it run,
        ' and cleared again so later events can redraw.
        LoadState = 0
        RefreshPanels()
        LoadState = 0
        RefreshState = 0
        RenderSymbolGrid()
        RefreshState = 0
        AxisTextDrawing.DrawSymbolByShape(2, Symbol, PictureBox02.Image)
        ' Both picture boxes now share one Image object, the one the preview was drawn into.
        PictureBox01.Image = PictureBox02.Image
        ' IsFillEnabled is set True at the end of this method, so the fixed size and layout below
        ' are applied only when it was False on entry.
        If IsFillEnabled = False Then
            Me.Width = 521
            Me.Height = 624
            If AppGlobals.AnalysisData.ScalingActive = True Then
                ScreenLayoutHelper.ScaleForm(Me)
                ' RefreshPanels placed the rows at scaled places above, which the form's scaling scaled again.
                RefreshPanels()
                LoadState = 0
                Dim Y_Point, X_Point As Integer
                Dim Shift As Boolean
                Y_Point = _symbolButtons(0).Top
                X_Point = 1
                ' Re-lays the buttons ten to a row with 1-pixel overlaps. For example, button 10
                ' starts a new row at button 9's Bottom minus 1 and keeps its own Left, and button
                ' 11 goes to button 10's Right minus 1.
                Do
                    If X_Point Mod 10 = 0 Then
                        H_CNT += 1
                        Y_Point = _symbolButtons(X_Point - 1).Bottom - 1
                        Shift = True
                    Else
                        Shift = False
                    End If
                    _symbolButtons(X_Point).Top = Y_Point
                    If Not Shift Then
                        _symbolButtons(X_Point).Left = _symbolButtons(X_Point - 1).Right - 1
                    End If
                    X_Point += 1
                Loop While X_Point < 256
            End If
            MainSplitContainer.SplitterDistance = ScreenLayoutHelper.ScaleX(103)
            MainSplitContainer.IsSplitterFixed = True
        End If
        ' From here on, spin-box changes redraw the grid; the value set during load above did not.
        IsInitialized = True

        IsFillEnabled = True
    End Sub

    Private Sub ShowButtonTooltip(sender As Object, e As EventArgs)
        Dim B As Button = CType(sender, Button)
        Dim index As Integer
        ' Only numeric, non-negative tags get a tooltip. The shape-type-0 grid tags its buttons
        ' "-1" to "-33", so those buttons show none.
        If SpecialFunctions.NumericStringFlag(B.Tag) <> 0 Then
            index = CInt(B.Tag)
            If index >= 0 Then
                Call ToolTipStyler.SetTipTextSafely(HelpToolTip, B, StringTable5.GetResourceId(289887) & B.Tag)
            End If
        End If
    End Sub

    Private Sub HandleSymbolClick(sender As Object, e As EventArgs)
        Dim B As Button = CType(sender, Button)

        PictureBox02.Image = B.Image
        ' Types 1 and 2 store the tag together with a font: for type 1 it comes from the
        ' character-set choice, and for type 2 from StyleComboBox. Type 3 ignores the tag and
        ' stores the chosen font and the note text instead.
        Select Case ShapeType
            Case 0
                Symbol.Shape.Value = CInt(B.Tag)
            Case 1
                Symbol.Shape.Value = CInt(B.Tag)
                Select Case ScaleComboBox.SelectedIndex
                    Case 0, 1, 2, 3, 9
                        Symbol.Shape.FontName = StringTable5.GetResourceId(28276)
                    Case 4
                        Symbol.Shape.FontName = StringTable5.GetResourceId(289922)
                    Case 5
                        Symbol.Shape.FontName = StringTable5.GetResourceId(289109)
                    Case 6
                        Symbol.Shape.FontName = StringTable5.GetResourceId(289132)
                    Case Else
                        Symbol.Shape.FontName = ShapeComboBox.Text
                End Select
            Case 2
                Symbol.Shape.Value = CInt(B.Tag)
                Symbol.Shape.FontName = StyleComboBox.Text
            Case 3
                Symbol.Shape.FontName = ColorComboBox.Text
                Symbol.Shape.Text = NotesTextBox.Text
        End Select
        ' Applies the updated shape to symbol SymbolIndex, passing IsFillEnabled along.
        Call AxisTextDrawing.ApplyShape(IsFillEnabled, SymbolIndex, Symbol.Shape)
    End Sub

    ''' <summary>
    ''' Exceptions from the redraw are swallowed, and in that case RefreshState is not reset.
    ''' </summary>
    Private Sub RefreshSafely(sender As Object, e As System.EventArgs)
        Try
            RenderSymbolGrid()
            RefreshState = 0
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' The fill and image are reapplied only when ShapeType is 3; for other types a change in
    ''' ColorComboBox does nothing here.
    ''' </summary>
    Private Sub ApplyUnlessTypeThree(sender As Object, e As EventArgs) Handles ColorComboBox.SelectedIndexChanged
        Try
            If ShapeType = 3 Then ApplyFillAndImage()
        Catch
        End Try
    End Sub

    Private Sub RefreshOnEvent(sender As Object, e As System.EventArgs) Handles ShapeComboBox.SelectedIndexChanged
        Try
            RenderSymbolGrid()
            RefreshState = 0
        Catch
        End Try
    End Sub

    Private Sub HandleMenuItemClick(sender As Object, e As EventArgs)
        ' The menu item's caption must parse as an integer; setting Value passes through the spin
        ' box's own change handling.
        ReadSpinBox.Value = CInt(DirectCast(sender, ToolStripMenuItem).Text)
    End Sub

    Private Sub OnNumericValueChanged(sender As Object, e As EventArgs)
        If IsInitialized Then
            _codePage = CInt(ReadSpinBox.Value)
            ' The spin-box value serves both as the code page for type-1 drawing and as the X
            ' offset.
            _offsetX = CInt(ReadSpinBox.Value)
            RenderSymbolGrid()
            RefreshState = 0
        End If
    End Sub

    Private Sub RenderSymbolGrid()
        Dim sd As Charting2.SymbolStructure
        ' Acts as a re-entry guard. The flag is never cleared inside this method, so a second call
        ' without a reset draws nothing.
        If Not RefreshState = 1 Then
            RefreshState = 1
            Select Case ShapeType
                Case 0
                    _canvasSize = 32
                    ' Type 0 uses only buttons 0 to 32, so buttons 33 to 255 are hidden.
                    For X As Integer = 255 To _canvasSize + 1 Step -1
                        _symbolButtons(X).Visible = False
                    Next
                    With sd
                        .PcntSize = 100.0
                        .Radius = AppGlobals.SingleScale
                        .Shape.Value = 0
                        .Shape.FontName = StringTable5.GetResourceId(28276)
                        .Fill = AppHelpers.DeepClone(AppGlobals.ChartSettings.Fills(21))
                        .BorderColor = AppHelpers.DeepClone(Color.Black)
                        For X As Integer = 0 To _canvasSize
                            ' The value is decremented before each draw, so button 0 gets -1 and
                            ' button 32 gets -33, and each tag matches the drawn shape.
                            .Shape.Value -= 1
                            _symbolButtons(X).Visible = True
                            AxisTextDrawing.DrawSymbolByShape(0, sd, _symbolButtons(X).Image)
                            _symbolButtons(X).Tag = sd.Shape.Value.ToString()
                        Next X
                    End With
                Case 1
                    ' Type 1 builds the grid from the character-set index, the chosen font and the
                    ' current code page.
                    PlotHelpers.ConfigureSymbolButtons(ShapeType, ScaleComboBox.SelectedIndex, ShapeComboBox.Text, _codePage, _symbolButtons)
                Case 2
                    ' Type 2 uses the UnitComboBox index and StyleComboBox font, always with code
                    ' page 0. Type 3 leaves the grid as it is.
                    PlotHelpers.ConfigureSymbolButtons(ShapeType, UnitComboBox.SelectedIndex, StyleComboBox.Text, 0, _symbolButtons)
            End Select
        End If
    End Sub
End Class
End Namespace
