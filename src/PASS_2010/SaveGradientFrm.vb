' Lets the user choose one of twenty saved-gradient slots in
' AppGlobals.PrintSettings.TertiaryFormats and store the gradient from _fillStructure there. Each
' slot is shown as a preview swatch, and every border is drawn through SetItems. The chosen slot
' (_selectedIndex), the keyboard position (OKlick) and the swatch under the mouse
' (GradientSelectionBefore) together decide each border. Mouse handlers and ProcessCmdKey change
' those three fields and redraw the swatches. OK or Enter writes a clone of the gradient into the
' chosen slot and closes the form, and Cancel closes it without writing.
Imports Controls
Imports Charting

Namespace PASS_2010
Public NotInheritable Class SaveGradientFrm

    ''' <summary>
    ''' Holds the gradient to save; the caller must assign it before the form loads, because
    ''' LoadPictureBoxes reads its Gradient.
    ''' </summary>
    Friend _fillStructure As Charting2.FillStructure
    ''' <summary>
    ''' Index 0 is never filled, so swatch n lines up with TertiaryFormats(n) for n = 1 to 20.
    ''' </summary>
    Friend _savedColorSwatches() As PictureBoxNC
    Friend _selectedIndex As Integer

    ''' <summary>
    ''' Keyboard position kept by this form itself, because ProcessCmdKey swallows Tab: 1 is the
    ''' swatch grid, 2 the OK button and 3 the Cancel button.
    ''' </summary>
    Dim OKlick As Integer = 1
    ''' <summary>
    ''' Index of the swatch under the mouse, or -1 when the pointer is over none.
    ''' </summary>
    Dim GradientSelectionBefore As Integer = -1
    Dim Loaded As Boolean

    Private Sub SaveGradientFrm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ScreenLayoutHelper.ScaleForm(Me)                                'scale this form
        Me.BackColor = AppGlobals.GridSettings.BackgroundColor


        LoadPictureBoxes()

        _selectedIndex = 1
        ' The keys start on the grid (OKlick 1), so the focus does too.
        Me.ActiveControl = _savedColorSwatches(_selectedIndex)

        ' Set last, after LoadPictureBoxes, so the handlers are attached during this first load.
        Loaded = True

    End Sub

    Private Sub LoadPictureBoxes()

        Dim i As Integer
    
        'store the 20 color picturboxes in an array
        ReDim _savedColorSwatches(20)

        _savedColorSwatches(1) = SavedColor1
        _savedColorSwatches(2) = SavedColor2
        _savedColorSwatches(3) = SavedColor3
        _savedColorSwatches(4) = SavedColor4
        _savedColorSwatches(5) = SavedColor5
        _savedColorSwatches(6) = SavedColor6
        _savedColorSwatches(7) = SavedColor7
        _savedColorSwatches(8) = SavedColor8
        _savedColorSwatches(9) = SavedColor9
        _savedColorSwatches(10) = SavedColor10

        _savedColorSwatches(11) = SavedColor11
        _savedColorSwatches(12) = SavedColor12
        _savedColorSwatches(13) = SavedColor13
        _savedColorSwatches(14) = SavedColor14
        _savedColorSwatches(15) = SavedColor15
        _savedColorSwatches(16) = SavedColor16
        _savedColorSwatches(17) = SavedColor17
        _savedColorSwatches(18) = SavedColor18
        _savedColorSwatches(19) = SavedColor19
        _savedColorSwatches(20) = SavedColor20

        For i = 1 To 20

            ' Every swatch starts with the plain light gray 1-pixel border before slot 1 is
            ' marked.
            SetItems(ResultKind.None, _savedColorSwatches(i), AppGlobals.PrintSettings.TertiaryFormats(i))

        Next

        ' Slot 1 gets the black 3-pixel border, which marks the chosen swatch while focus is on
        ' the grid.
        SetItems(ResultKind.Second, _savedColorSwatches(1), AppGlobals.PrintSettings.TertiaryFormats(1))
        SetItems(ResultKind.None, ColortoSavePB, _fillStructure.Gradient)

        ' Handlers are attached only while Loaded is still False, so running this method again
        ' would not subscribe them twice.
        If Loaded = False Then

            'add mouseclick and mouseoverevents to the PictureBoxes
            For i = 1 To 20

                With _savedColorSwatches(i)

                    AddHandler .Click, AddressOf PictureBoxClick
                    AddHandler .MouseEnter, AddressOf PictureBoxEnter
                    AddHandler .MouseLeave, AddressOf PictureBoxLeave
                    AddHandler .DoubleClick, AddressOf PictureBoxDoubleClick

                End With

            Next

        End If

    End Sub

    Private Sub PictureBoxEnter(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' IndexOf gives -1 for a control that is not in the array, and slot 0 holds Nothing, so i
        ' < 1 filters out anything but a real swatch.
        Dim i As Integer = Array.IndexOf(_savedColorSwatches, sender)
        If i < 1 Then Exit Sub

        ' Hover styles use a heavier border than the resting ones: black 4 for the chosen swatch
        ' with grid focus, dark gray 4 for the chosen swatch with focus on a button, and dark gray
        ' 2 for any other swatch.
        If i = _selectedIndex AndAlso OKlick = 1 Then

            SetItems(ResultKind.Third, _savedColorSwatches(i), AppGlobals.PrintSettings.TertiaryFormats(i))

        ElseIf i = _selectedIndex Then

            SetItems(ResultKind.Fifth, _savedColorSwatches(i), AppGlobals.PrintSettings.TertiaryFormats(i))

        Else

            SetItems(ResultKind.First, _savedColorSwatches(i), AppGlobals.PrintSettings.TertiaryFormats(i))

        End If
        ' Remembered so that OKlickChange keeps the hover border when the arrow keys redraw the
        ' grid.
        GradientSelectionBefore = i

    End Sub

    Private Sub PictureBoxLeave(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim i As Integer = Array.IndexOf(_savedColorSwatches, sender)
        If i < 1 Then Exit Sub

        ' Restores the resting border for the swatch's current role, the reverse of
        ' PictureBoxEnter.
        If i = _selectedIndex AndAlso OKlick = 1 Then

            SetItems(ResultKind.Second, _savedColorSwatches(i), AppGlobals.PrintSettings.TertiaryFormats(i))

        ElseIf i = _selectedIndex Then

            SetItems(ResultKind.Fourth, _savedColorSwatches(i), AppGlobals.PrintSettings.TertiaryFormats(i))

        Else

            SetItems(ResultKind.None, _savedColorSwatches(i), AppGlobals.PrintSettings.TertiaryFormats(i))

        End If

        GradientSelectionBefore = -1

    End Sub

    Private Sub PictureBoxClick(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim i As Integer = Array.IndexOf(_savedColorSwatches, sender)
        If i < 1 Then Exit Sub

        SetItem(i)

    End Sub

    Private Sub PictureBoxDoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs)

        'check if it is one of the 20 picturebox
        Dim i As Integer = Array.IndexOf(_savedColorSwatches, sender)
        ' Windows Forms raises Click before DoubleClick, so SetItem has already chosen this
        ' swatch, and the save then goes through the same OK handler.
        If i < 1 Then Exit Sub

        'press the OkButton
        OKBtn.PerformClick()

    End Sub

    Private Sub SetItem(ByVal n As Integer)

        ' Clicking a swatch also returns the keyboard position to the grid.
        _selectedIndex = n
        OKlick = 1

        Dim d As Integer

        For d = 1 To 20

            SetItems(ResultKind.None, _savedColorSwatches(d), AppGlobals.PrintSettings.TertiaryFormats(d))

        Next

        ' The clicked swatch is under the mouse, so it gets the hovered style (black 4) and not
        ' the resting black 3.
        SetItems(ResultKind.Third, _savedColorSwatches(_selectedIndex), AppGlobals.PrintSettings.TertiaryFormats(_selectedIndex))

        _savedColorSwatches(_selectedIndex).Focus()

    End Sub

    Private Sub CancelBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelBtn.Click

        Me.Close()

    End Sub

    Private Sub OKBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKBtn.Click

        ' Overwrites the gradient in the chosen slot. _selectedIndex is always within 1 to 20
        ' here, because every path that changes it stays in that range.
        AppGlobals.PrintSettings.TertiaryFormats(_selectedIndex) = AppHelpers.DeepClone(_fillStructure.Gradient)

        RenderHelpers.WriteGradientSection(2)

        Me.Close()

    End Sub

    'user keys handler
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        'gradient PictureBox size
        Dim PBw As Integer = _savedColorSwatches(1).Width
        Dim PBh As Integer = _savedColorSwatches(1).Height

        ' Runs before the focused control sees the key; returning True swallows the key, and False
        ' passes it on.
        Select Case keyData

            'TAB-Key -> next control
            Case Keys.Tab

                ' Tab cycles grid, then OK, then Cancel, then back to the grid. When focus leaves
                ' the grid, the chosen swatch keeps a dark gray 3-pixel border.
                Select Case OKlick

                    Case 1

                        OKlick = 2
                        SetItems(ResultKind.Fourth, _savedColorSwatches(_selectedIndex), AppGlobals.PrintSettings.TertiaryFormats(_selectedIndex))
                        OKBtn.Focus()

                    Case 2

                        OKlick = 3
                        SetItems(ResultKind.Fourth, _savedColorSwatches(_selectedIndex), AppGlobals.PrintSettings.TertiaryFormats(_selectedIndex))
                        CancelBtn.Focus()

                    Case Else

                        OKlick = 1
                        ' Coming back to the grid redraws all swatches and gives focus back to the
                        ' chosen one.
                        OKlickChange()


                End Select

                Return True

            Case (Keys.Tab Or Keys.Shift)

                ' Shift+Tab walks the same cycle backwards: grid, then Cancel, then OK, then grid.
                Select Case OKlick

                    Case 1

                        OKlick = 3
                        SetItems(ResultKind.Fourth, _savedColorSwatches(_selectedIndex), AppGlobals.PrintSettings.TertiaryFormats(_selectedIndex))
                        CancelBtn.Focus()

                    Case 2

                        OKlick = 1
                        OKlickChange()

                    Case Else

                        OKlick = 2
                        SetItems(ResultKind.Fourth, _savedColorSwatches(_selectedIndex), AppGlobals.PrintSettings.TertiaryFormats(_selectedIndex))
                        OKBtn.Focus()

                End Select

                Return True


            Case Keys.Right

                ' Arrow keys move the selection only while the grid has the keyboard; on a button
                ' they return False, so the button gets them.
                If OKlick = 1 Then

                    _selectedIndex += 1
                    ' Wraps within a row of ten: from 10 the index becomes 11 and goes back to 1,
                    ' and from 20 it becomes 21 and goes back to 11.
                    If _selectedIndex = 11 Or _selectedIndex = 21 Then _selectedIndex -= 10
                    OKlickChange()

                    Return True

                Else

                    Return False

                End If

            Case Keys.Left

                If OKlick = 1 Then

                    _selectedIndex -= 1
                    ' Wraps within a row the other way: from 1 the index becomes 0 and turns into
                    ' 10, and from 11 it becomes 10 and turns into 20.
                    If _selectedIndex = 0 Or _selectedIndex = 10 Then _selectedIndex += 10
                    OKlickChange()

                    Return True

                Else

                    Return False

                End If

            Case Keys.Up

                If OKlick = 1 Then

                    ' Moves to the other row of ten: 7 becomes 17, and 17 becomes 27, then 7.
                    _selectedIndex += 10

                    If _selectedIndex > 20 Then

                        _selectedIndex -= 20

                    End If

                    OKlickChange()

                    Return True

                Else

                    Return False

                End If

            Case Keys.Down

                If OKlick = 1 Then

                    ' Also moves to the other row: 17 becomes 7, and 7 becomes -3, then 17.
                    _selectedIndex -= 10

                    If _selectedIndex <= 0 Then

                        _selectedIndex += 20

                    End If

                    OKlickChange()

                    Return True

                Else

                    Return False

                End If

            Case Keys.Enter, Keys.Space

                ' On the grid or on OK, Enter or Space saves; on Cancel it closes without saving.
                Select Case OKlick

                    'save the gradient
                    Case 1, 2

                        OKBtn.PerformClick()

                    'close the form
                    Case Else

                        Me.Close()

                End Select

                Return True

            Case Else

                Return False

        End Select

    End Function

    Private Sub SaveGradientFrm_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.HelpButtonClicked

        LabelFormatter.ApplyLabelTemplate("", 0)

    End Sub

    ''' <summary>
    ''' Redraws all twenty swatches from _selectedIndex, OKlick and GradientSelectionBefore, then
    ''' moves focus to the chosen swatch.
    ''' </summary>
    Private Sub OKlickChange()

        For d As Integer = 1 To 20

            Select Case d

                ' This case is tested first, so a swatch that is both chosen and hovered takes the
                ' chosen-swatch styles.
                Case _selectedIndex

                    If d = GradientSelectionBefore Then

                        If OKlick = 1 Then

                            SetItems(ResultKind.Third, _savedColorSwatches(d), AppGlobals.PrintSettings.TertiaryFormats(d))

                        Else

                            SetItems(ResultKind.Fifth, _savedColorSwatches(d), AppGlobals.PrintSettings.TertiaryFormats(d))

                        End If

                    Else

                        SetItems(ResultKind.Second, _savedColorSwatches(d), AppGlobals.PrintSettings.TertiaryFormats(d))

                    End If

                Case GradientSelectionBefore

                    SetItems(ResultKind.First, _savedColorSwatches(d), AppGlobals.PrintSettings.TertiaryFormats(d))

                Case Else

                    SetItems(ResultKind.None, _savedColorSwatches(d), AppGlobals.PrintSettings.TertiaryFormats(d))

            End Select

        Next

        _savedColorSwatches(_selectedIndex).Focus()

    End Sub

    ''' <summary>
    ''' Maps each ResultKind to a border colour and pixel width for DrawGradientPreview. A
    ''' ResultKind value not listed here draws nothing.
    ''' </summary>
    Private Sub SetItems(ByVal BorderLine As ResultKind, ByRef PictureBox As PictureBox, ByVal Gradient As Charting2.GradientStructure)

        Select Case BorderLine

            Case ResultKind.None

                PlotHelpers.DrawGradientPreview(Color.LightGray, 1, PictureBox, Gradient)

            Case ResultKind.Second

                PlotHelpers.DrawGradientPreview(Color.Black, 3, PictureBox, Gradient)

            Case ResultKind.First

                PlotHelpers.DrawGradientPreview(Color.DarkGray, 2, PictureBox, Gradient)

            Case ResultKind.Third

                PlotHelpers.DrawGradientPreview(Color.Black, 4, PictureBox, Gradient)

            Case ResultKind.Fourth

                PlotHelpers.DrawGradientPreview(Color.DarkGray, 3, PictureBox, Gradient)

            Case ResultKind.Fifth

                PlotHelpers.DrawGradientPreview(Color.DarkGray, 4, PictureBox, Gradient)

        End Select

    End Sub


End Class
End Namespace
