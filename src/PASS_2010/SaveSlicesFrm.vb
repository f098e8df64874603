' Lets the user copy a run of palette colours into the 20 stored colour slots. `_savedColorBoxes`
' previews the first `_sliceCount` colours of `ColorConversion.Palette`, and `_sliceBoxes` shows
' the slots from `GridSettings.TertiaryFormats` with a selection window from `_firstSlice` to
' `_lastSlice`. Hover, click and the arrow keys move that window, and every redraw goes through
' `DetermineContrast`, which picks a border and numbers highlighted boxes through
' `DetermineNumberly`. `UpDown` records whether keys act on the slot boxes (1), OK (2) or Cancel
' (3). OK writes preview colour 1 onward into the window's slots, saves and closes.
Imports Charting
Imports Controls

Namespace PASS_2010
Public NotInheritable Class SaveSlicesFrm

#Region "Declarations - SaveSlicesFrm"
    ''' <summary>
    ''' Both arrays are sized 21 and used from index 1 to 20, with element 0 left Nothing, so a
    ''' box's index is its slot number and `Array.IndexOf` gives -1 for a control outside the array.
    ''' </summary>
    Friend _sliceBoxes() As PictureBoxNC, _savedColorBoxes() As PictureBoxNC
    ''' <summary>
    ''' Number of colours to save, read from `ColorChooserFrm.AlphaSpinBox` at load; it sets the
    ''' width of the selection window.
    ''' </summary>
    Friend _sliceCount As Integer
    ''' <summary>
    ''' First slot of the inclusive window; starting at 1 means the numbers drawn during load, which
    ''' subtract this value, already count from slot 1.
    ''' </summary>
    Friend _firstSlice As Integer = 1
    ''' <summary>
    ''' Last slot of the window, recomputed from `_firstSlice + _sliceCount - 1` against 20 whenever
    ''' `_firstSlice` moves.
    ''' </summary>
    Friend _lastSlice As Integer
    ''' <summary>
    ''' Keyboard mode: 1 slot boxes, 2 OK button, 3 Cancel; it also picks black or dark gray borders
    ''' for the window.
    ''' </summary>
    Private UpDown As Integer = 1
    ''' <summary>
    ''' Slot number of the box under the mouse, or -1 once it leaves; `RefreshSliceBoxes` keeps that
    ''' box's thick border.
    ''' </summary>
    Private LastCoverBox As Integer = -1
    ''' <summary>
    ''' Stays False until load ends, so the handler loop in `Init_Saved_Color_Pictureboxes` runs
    ''' only during load and a later call would not attach the handlers twice.
    ''' </summary>
    Private Editing As Boolean
#End Region

#Region "Form Load and Subs"
    Private Sub frmSave_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ScreenLayoutHelper.ScaleForm(Me)
        Me.BackColor = AppGlobals.GridSettings.BackgroundColor
        _sliceCount = CInt(ColorChooserFrm.AlphaSpinBox.Value)
        ' Must run before `Init_Pictureboxes`, because `DetermineContrast` there calls
        ' `Array.IndexOf` on `_sliceBoxes`, which must already exist.
        Init_Saved_Color_Pictureboxes()
        Init_Pictureboxes()
        ' Resets the window to the first `_sliceCount` slots, matching the boxes drawn as selected
        ' in `Init_Saved_Color_Pictureboxes`.
        _firstSlice = 1
        _lastSlice = _sliceCount
        ' The keys start on the slice boxes (UpDown 1), so the focus does too.
        Me.ActiveControl = _sliceBoxes(_firstSlice)
        Editing = True
    End Sub

    Private Sub Init_Saved_Color_Pictureboxes()
        ReDim _sliceBoxes(20)
        _sliceBoxes(1) = SavedColor1
        _sliceBoxes(2) = SavedColor2
        _sliceBoxes(3) = SavedColor3
        _sliceBoxes(4) = SavedColor4
        _sliceBoxes(5) = SavedColor5
        _sliceBoxes(6) = SavedColor6
        _sliceBoxes(7) = SavedColor7
        _sliceBoxes(8) = SavedColor8
        _sliceBoxes(9) = SavedColor9
        _sliceBoxes(10) = SavedColor10
        _sliceBoxes(11) = SavedColor11
        _sliceBoxes(12) = SavedColor12
        _sliceBoxes(13) = SavedColor13
        _sliceBoxes(14) = SavedColor14
        _sliceBoxes(15) = SavedColor15
        _sliceBoxes(16) = SavedColor16
        _sliceBoxes(17) = SavedColor17
        _sliceBoxes(18) = SavedColor18
        _sliceBoxes(19) = SavedColor19
        _sliceBoxes(20) = SavedColor20

        For i = 1 To 20
            ' Slot i shows entry i of `TertiaryFormats`, stored as an ARGB integer.
            _sliceBoxes(i).BackColor = Color.FromArgb(AppGlobals.GridSettings.TertiaryFormats(i))
            DetermineContrast(ResultKind.None, _sliceBoxes(i))
        Next

        ' Draws the initial window with the selected border, numbered 1, 2, … because
        ' `_firstSlice` is still 1 here.
        For i = 1 To _sliceCount
            DetermineContrast(ResultKind.Second, _sliceBoxes(i))
        Next

        If Editing = False Then
            For i = 1 To 20
                ' All slot boxes share the same four handlers, which recover the slot number with
                ' `Array.IndexOf`.
                AddHandler _sliceBoxes(i).Click, AddressOf SavedBoxclick
                AddHandler _sliceBoxes(i).MouseEnter, AddressOf SavedColoredBoxMouseEnter
                AddHandler _sliceBoxes(i).MouseLeave, AddressOf SavedColoredBoxMouseLeave
                AddHandler _sliceBoxes(i).DoubleClick, AddressOf SavedColoredBoxDoubleClick
            Next
        End If

    End Sub

    Private Sub Init_Pictureboxes()
        ReDim _savedColorBoxes(20)
        _savedColorBoxes(1) = ColortoSavePB1
        _savedColorBoxes(2) = ColortoSavePB2
        _savedColorBoxes(3) = ColortoSavePB3
        _savedColorBoxes(4) = ColortoSavePB4
        _savedColorBoxes(5) = ColortoSavePB5
        _savedColorBoxes(6) = ColortoSavePB6
        _savedColorBoxes(7) = ColortoSavePB7
        _savedColorBoxes(8) = ColortoSavePB8
        _savedColorBoxes(9) = ColortoSavePB9
        _savedColorBoxes(10) = ColortoSavePB10
        _savedColorBoxes(11) = ColortoSavePB11
        _savedColorBoxes(12) = ColortoSavePB12
        _savedColorBoxes(13) = ColortoSavePB13
        _savedColorBoxes(14) = ColortoSavePB14
        _savedColorBoxes(15) = ColortoSavePB15
        _savedColorBoxes(16) = ColortoSavePB16
        _savedColorBoxes(17) = ColortoSavePB17
        _savedColorBoxes(18) = ColortoSavePB18
        _savedColorBoxes(19) = ColortoSavePB19
        _savedColorBoxes(20) = ColortoSavePB20


        ' Every preview box is cleared first so boxes past `_sliceCount` stay empty.
        For i = 1 To 20
            _savedColorBoxes(i).BackColor = Color.Transparent : _savedColorBoxes(i).Image = Nothing
        Next

        For i = 1 To _sliceCount
            ' Preview box i holds palette colour i; OK writes it to slot `_firstSlice + i - 1`.
            _savedColorBoxes(i).BackColor = ColorConversion.Palette(i)
            DetermineContrast(ResultKind.None, _savedColorBoxes(i))
            ' The `None` style draws no number, so the small label is added here with i itself.
            DetermineNumberly(_savedColorBoxes(i), i, True)
        Next


    End Sub
#End Region

    Private Sub SavedColoredBoxMouseEnter(ByVal sender As Object, ByVal e As EventArgs)
        Dim X As Integer = Array.IndexOf(_sliceBoxes, sender)

        If X >= 1 Then
            ' This is the span a click here would select, X through X + `_sliceCount` - 1 taken
            ' against 20; e.g. X = 18 with 5 colours gives 22 against 20, so 18..20.
            Dim min As Integer = CInt(SpecialFunctions.MinimumObject(X + _sliceCount - 1, 20))
            For test = X To min
                ' Boxes in the span that are already in the window get the thick border (black in
                ' slot mode, dark gray otherwise); the rest get a medium gray border with no
                ' number.
                If test >= _firstSlice And test <= _lastSlice Then
                    Select Case UpDown
                        Case 1
                            DetermineContrast(ResultKind.Third, _sliceBoxes(test))
                        Case Else
                            DetermineContrast(ResultKind.Fifth, _sliceBoxes(test))
                    End Select
                Else
                    DetermineContrast(ResultKind.First, _sliceBoxes(test))
                End If
            Next
            ' Kept so `RefreshSliceBoxes` can keep the hover highlight after a key moves the
            ' window.
            LastCoverBox = X
        End If

    End Sub

    Private Sub SavedColoredBoxMouseLeave(ByVal sender As Object, ByVal e As EventArgs)
        Dim X As Integer = Array.IndexOf(_sliceBoxes, sender)

        If X >= 1 Then
            ' Undoes `MouseEnter` over the same span: window boxes return to normal width, others
            ' to the thin light border.
            Dim min As Integer = CInt(SpecialFunctions.MinimumObject(X + _sliceCount - 1, 20))
            For test = X To min
                If test >= _firstSlice And test <= _lastSlice Then
                    Select Case UpDown
                        Case 1
                            DetermineContrast(ResultKind.Second, _sliceBoxes(test))
                        Case Else
                            DetermineContrast(ResultKind.Fourth, _sliceBoxes(test))
                    End Select
                Else
                    DetermineContrast(ResultKind.None, _sliceBoxes(test))
                End If
            Next
            LastCoverBox = -1
        End If

    End Sub

    Private Sub SavedBoxclick(ByVal sender As Object, ByVal e As EventArgs)
        Dim X As Integer = Array.IndexOf(_sliceBoxes, sender)

        If X >= 1 Then
            ' A click makes the window start at this slot.
            EditSlices(X)
        End If

    End Sub

    Private Sub SavedColoredBoxDoubleClick(ByVal sender As Object, ByVal e As EventArgs)
        Dim X As Integer = Array.IndexOf(_sliceBoxes, sender)

        If X >= 1 Then
            ' Windows Forms raises `Click` before `DoubleClick`, so the window has already moved
            ' here when OK runs.
            OKBtn.PerformClick()
        End If
    End Sub

    Private Sub EditSlices(ByVal snum As Integer)
        _firstSlice = snum
        Me._lastSlice = CInt(SpecialFunctions.MinimumObject(_firstSlice + _sliceCount - 1, 20))
        ' Clicking returns keyboard mode to the slot boxes.
        UpDown = 1
        ' Every box is reset first so boxes that left the window lose their highlight.
        For i = 1 To 20
            DetermineContrast(ResultKind.None, _sliceBoxes(i))
        Next
        For i = _firstSlice To _lastSlice
            DetermineContrast(ResultKind.Third, _sliceBoxes(i))
        Next
        _sliceBoxes(_firstSlice).Focus()

    End Sub

    Private Sub CancelBtn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CancelBtn.Click
        Close()
    End Sub

    Private Sub OKBtn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OKBtn.Click
        ' `index` counts preview boxes from 1 while i walks the window; e.g. `_firstSlice` 7 with
        ' 3 colours puts previews 1, 2, 3 into slots 7, 8, 9.
        Dim index As Integer
        For i = _firstSlice To _lastSlice
            index += 1
            ' Each colour goes both to the chooser form's box and to the stored setting.
            ColorChooserFrm.PicBox(i).BackColor = _savedColorBoxes(index).BackColor
            AppGlobals.GridSettings.TertiaryFormats(i) = _savedColorBoxes(index).BackColor.ToArgb

        Next

        ' Runs after the loop so the settings written include the colours just stored in
        ' TertiaryFormats.
        RenderHelpers.WriteLineGroupSection(2)
        Close()
    End Sub

    ''' <summary>
    ''' Runs before the focused control sees the key; returning True consumes it and False lets
    ''' normal handling go on.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        Select Case keyData

            ' Tab cycles modes 1 → 2 → 3 → 1 in place of the form's own tab order.
            Case Keys.Tab
                Select Case UpDown
                    Case 1
                        UpDown = 2
                        ' When a button takes focus the window is redrawn dark gray, so it stays
                        ' visible but reads as inactive.
                        For i = 1 To 20
                            DetermineContrast(ResultKind.None, _sliceBoxes(i))
                        Next

                        For i = _firstSlice To _lastSlice
                            DetermineContrast(ResultKind.Fourth, _sliceBoxes(i))
                        Next
                        OKBtn.Focus()
                    Case 2
                        UpDown = 3
                        For i = 1 To 20
                            DetermineContrast(ResultKind.None, _sliceBoxes(i))
                        Next
                        For i = _firstSlice To _lastSlice
                            DetermineContrast(ResultKind.Fourth, _sliceBoxes(i))
                        Next
                        CancelBtn.Focus()
                    Case Else
                        UpDown = 1
                        ' Back in slot mode the window is redrawn black and the first slot
                        ' refocused.
                        RefreshSliceBoxes()

                End Select

                Return True
            ' Shift+Tab runs the cycle backwards, 1 → 3 → 2 → 1.
            Case Keys.Tab + Keys.Shift
                Select Case UpDown
                    Case 1
                        UpDown = 3
                        For i = 1 To 20
                            DetermineContrast(ResultKind.None, _sliceBoxes(i))
                        Next
                        For i = _firstSlice To _lastSlice
                            DetermineContrast(ResultKind.Fourth, _sliceBoxes(i))
                        Next
                        CancelBtn.Focus()
                    Case 2
                        UpDown = 1
                        RefreshSliceBoxes()

                    Case Else
                        UpDown = 2
                        For i = 1 To 20
                            DetermineContrast(ResultKind.None, _sliceBoxes(i))
                        Next

                        For i = _firstSlice To _lastSlice
                            DetermineContrast(ResultKind.Fourth, _sliceBoxes(i))
                        Next
                        OKBtn.Focus()

                End Select

                Return True
            Case Keys.Right
                ' Arrows move the window only in slot mode; otherwise False leaves the key to the
                ' focused button.
                If UpDown = 1 Then
                    _firstSlice = _firstSlice + 1
                    ' Stepping past slot 20 wraps to slot 1.
                    If _firstSlice = 21 Then
                        _firstSlice = _firstSlice - 20
                    End If
                    ' The end is recomputed after each move, so near the last slot the window
                    ' shrinks: start 20 with 4 colours gives 20..20.
                    Me._lastSlice = CInt(SpecialFunctions.MinimumObject(_firstSlice + _sliceCount - 1, 20))
                    RefreshSliceBoxes()

                    Return True
                Else
                    Return False
                End If


            Case Keys.Left
                If UpDown = 1 Then
                    _firstSlice = _firstSlice - 1
                    ' Stepping below slot 1 wraps to slot 20.
                    If _firstSlice = 0 Then
                        _firstSlice = _firstSlice + 20
                    End If
                    Me._lastSlice = CInt(SpecialFunctions.MinimumObject(_firstSlice + _sliceCount - 1, 20))
                    RefreshSliceBoxes()

                    Return True
                Else
                    Return False
                End If


            Case Keys.Down
                If UpDown = 1 Then
                    ' Down steps back ten slots and wraps by 20: from 3, 3 - 10 = -7, plus 20
                    ' gives 13.
                    _firstSlice = _firstSlice - 10
                    If (_firstSlice < 1) Then
                        _firstSlice = _firstSlice + 20
                    End If
                    Me._lastSlice = CInt(SpecialFunctions.MinimumObject(_firstSlice + _sliceCount - 1, 20))
                    RefreshSliceBoxes()

                    Return True
                Else
                    Return False
                End If


            Case Keys.Up
                If UpDown = 1 Then
                    ' Up steps forward ten and wraps by 20: from 15, 25 - 20 gives 5.
                    _firstSlice = _firstSlice + 10
                    If (_firstSlice > 20) Then
                        _firstSlice = _firstSlice - 20
                    End If
                    Me._lastSlice = CInt(SpecialFunctions.MinimumObject(_firstSlice + _sliceCount - 1, 20))
                    RefreshSliceBoxes()

                    Return True
                Else
                    Return False
                End If

            ' Enter or Space saves from slot mode or the OK button, and closes without saving from
            ' Cancel.
            Case Keys.Enter, Keys.Space
                Select Case UpDown
                    Case 1, 2
                        OKBtn.PerformClick()
                    Case Else
                        Me.Close()
                End Select

                Return True
            Case Else
                Return False
        End Select


    End Function

    Private Sub frmSave_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked

        Call LabelFormatter.ApplyLabelTemplate("", 0)
    End Sub

    Private Sub RefreshSliceBoxes()
        Dim min As Integer = CInt(SpecialFunctions.MinimumObject(LastCoverBox + _sliceCount - 1, 20))
        For i = 1 To 20
            ' Inside the window the hovered box gets the thick border and the rest the normal
            ' black one; outside boxes get the thin border.
            If i >= _firstSlice And i <= _lastSlice Then
                If i = LastCoverBox Then
                    If UpDown = 1 Then
                        DetermineContrast(ResultKind.Third, _sliceBoxes(i))
                    Else
                        DetermineContrast(ResultKind.Fifth, _sliceBoxes(i))
                    End If
                Else
                    DetermineContrast(ResultKind.Second, _sliceBoxes(i))
                End If
            Else
                DetermineContrast(ResultKind.None, _sliceBoxes(i))
            End If
        Next
        _sliceBoxes(_firstSlice).Focus()
    End Sub

    ''' <summary>
    ''' `box` may come from either array; preview boxes give index -1 but only ever get `None`,
    ''' which draws no number. A slot's label is its place in the window: with `_firstSlice` 5, box
    ''' 7 shows 3, the preview box whose colour OK will write there.
    ''' </summary>
    Private Sub DetermineContrast(ByVal kind As ResultKind, ByRef box As PictureBox)
        Dim index As Integer = Array.IndexOf(_sliceBoxes, box)
        Select Case kind
            Case ResultKind.None
                PlotHelpers.DrawBorderImage(Color.LightGray, 1, box)
            Case ResultKind.Second
                PlotHelpers.DrawBorderImage(Color.Black, 3, box)
                DetermineNumberly(box, index - _firstSlice + 1, False)
            Case ResultKind.First
                PlotHelpers.DrawBorderImage(Color.Gray, 3, box)
            Case ResultKind.Third
                PlotHelpers.DrawBorderImage(Color.Black, 5, box)
                DetermineNumberly(box, index - _firstSlice + 1, False)
            Case ResultKind.Fourth
                PlotHelpers.DrawBorderImage(Color.DarkGray, 3, box)
                DetermineNumberly(box, index - _firstSlice + 1, False)
            Case ResultKind.Fifth
                PlotHelpers.DrawBorderImage(Color.DarkGray, 5, box)
                DetermineNumberly(box, index - _firstSlice + 1, False)
        End Select
    End Sub

    ''' <summary>
    ''' Draws `num` at (1, 1) onto the box's existing bitmap, so each call here follows a
    ''' `DrawBorderImage` call on the same box.
    ''' </summary>
    Private Sub DetermineNumberly(ByRef box As PictureBox, ByVal num As Integer, ByVal small As Boolean)
        Dim bmp As Bitmap = CType(box.Image, Bitmap)
        Dim brightness As Double
        Dim fnt As Font
        Dim label As String = CStr(num)
        ' `CInt` on R makes the sum Integer, since adding three Byte channels as Byte would
        ' overflow past 255; e.g. 255, 255, 240 gives 250, above 200, so the text is black, while
        ' mid gray 128 gets white.
        brightness = (CInt(box.BackColor.R) + box.BackColor.G + box.BackColor.B) / 3
        ' The 6-point size is for the preview boxes and 7.6 for the slot boxes.
        If small Then
            fnt = New Font(PanelFormBack1.Font.FontFamily, 6.0F, FontStyle.Regular)
        Else
            fnt = New Font(PanelFormBack1.Font.FontFamily, 7.6F, FontStyle.Regular)
        End If
        Using gr As Graphics = Graphics.FromImage(bmp)
            gr.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
            If brightness > 200 Then
                gr.DrawString(label, fnt, Brushes.Black, 1.0F, 1.0F)
            Else
                gr.DrawString(label, fnt, Brushes.White, 1.0F, 1.0F)
            End If
        End Using
        ' A new font is made on every call, so it is disposed once drawing ends.
        fnt.Dispose()
    End Sub

End Class
End Namespace
