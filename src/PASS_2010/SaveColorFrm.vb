' Lets the user store the colour currently shown in the colour chooser in one of twenty saved
' slots, which the keys treat as two rows of ten. On load the slots are filled from the shared
' TertiaryFormats values and wired to mouse handlers. Mouse and keyboard input then move
' SelectedIndex, and the slot borders are redrawn to show selection, hover and which control has
' focus. savedcolorindex records the focus zone and lastselectedColorPBHighest the hovered slot,
' and the border choices depend on both. OK copies the colour into the chosen slot of the chooser
' and of the settings.
Imports Charting
Imports Controls

Namespace PASS_2010
Public Class SaveColorFrm

    ''' <summary>
    ''' Index 0 is left empty so slot numbers run 1 to 20; the handlers reject index 0 and the -1
    ''' that Array.IndexOf returns for a sender that is not a slot.
    ''' </summary>
    Friend PictureSlots() As PictureBoxNC
    ''' <summary>
    ''' Slot that OK will overwrite; the key handlers wrap it so it stays between 1 and 20.
    ''' </summary>
    Friend SelectedIndex As Integer
    ''' <summary>
    ''' Focus zone moved by Tab and Shift+Tab: 1 is the palette, 2 the OK button, 3 the Cancel
    ''' button. Arrow keys move the selection only in zone 1.
    ''' </summary>
    Private savedcolorindex As Integer = 1
    ''' <summary>
    ''' Slot under the mouse, or -1 when there is none; MouseEnter sets it and MouseLeave clears it.
    ''' </summary>
    Private lastselectedColorPBHighest As Integer = -1
    ''' <summary>
    ''' Set after the first init_Pic_box run, so a later run does not attach the mouse handlers a
    ''' second time.
    ''' </summary>
    Private pictureSlotsInitialized As Boolean


    Private Sub SaveColorFrm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ScreenLayoutHelper.ScaleForm(Me)
        Me.BackColor = AppGlobals.GridSettings.BackgroundColor
        init_Pic_box()
        SelectedIndex = 1
        ' The keys start on the palette (savedcolorindex 1), so the focus does too.
        Me.ActiveControl = PictureSlots(SelectedIndex)
        pictureSlotsInitialized = True

    End Sub

    Private Sub init_Pic_box()
        ' Sized 20 so that indexes 1 to 20 match the TertiaryFormats indexes and the SavedColor names.
        ReDim PictureSlots(20)
        PictureSlots(1) = Me.SavedColor1
        PictureSlots(2) = Me.SavedColor2
        PictureSlots(3) = Me.SavedColor3
        PictureSlots(4) = Me.SavedColor4
        PictureSlots(5) = Me.SavedColor5
        PictureSlots(6) = Me.SavedColor6
        PictureSlots(7) = Me.SavedColor7
        PictureSlots(8) = Me.SavedColor8
        PictureSlots(9) = Me.SavedColor9
        PictureSlots(10) = Me.SavedColor10
        PictureSlots(11) = Me.SavedColor11
        PictureSlots(12) = Me.SavedColor12
        PictureSlots(13) = Me.SavedColor13
        PictureSlots(14) = Me.SavedColor14
        PictureSlots(15) = Me.SavedColor15
        PictureSlots(16) = Me.SavedColor16
        PictureSlots(17) = Me.SavedColor17
        PictureSlots(18) = Me.SavedColor18
        PictureSlots(19) = Me.SavedColor19
        PictureSlots(20) = Me.SavedColor20

        For i = 1 To 20
            ' Settings hold colours as ARGB integers, so each one is turned back into a Color for
            ' display.
            PictureSlots(i).BackColor = Color.FromArgb(AppGlobals.GridSettings.TertiaryFormats(i))
            SetPicBoxBorder(ResultKind.None, PictureSlots(i))
        Next

        ' Slot 1 starts selected with the plain selection border, matching the SelectedIndex = 1
        ' that the Load handler sets afterwards.
        SetPicBoxBorder(ResultKind.First, PictureSlots(1))
        ' The preview shows the colour being saved, taken from the chooser's main box; OK copies
        ' it from here.
        ColorToSavePictureBox.BackColor = ColorChooserFrm.MainPictureBox.BackColor

        SetPicBoxBorder(ResultKind.None, ColorToSavePictureBox)

        If pictureSlotsInitialized = False Then


            For x = 1 To 20
                With PictureSlots(x)
                    AddHandler .Click, AddressOf GetPicboxNum
                    AddHandler .MouseEnter, AddressOf picboxMouseEnter
                    AddHandler .MouseLeave, AddressOf picboxMouseLeave
                    AddHandler .DoubleClick, AddressOf picboxDoubleClick
                End With
            Next

        End If


    End Sub

    Private Sub picboxMouseEnter(ByVal sender As Object, ByVal e As EventArgs)
        Dim z As Integer

        z = Array.IndexOf(PictureSlots, sender)
        If z < 1 Then Exit Sub
        ' The selected slot gets a thick border: black while the palette has focus, dark grey
        ' while a button has it. Any other slot gets the thinner black hover border.
        If z = SelectedIndex Then
            Select Case Me.savedcolorindex
                Case 1
                    SetPicBoxBorder(ResultKind.Third, PictureSlots(z))
                Case Else
                    SetPicBoxBorder(ResultKind.Fifth, PictureSlots(z))

            End Select
        Else
            SetPicBoxBorder(ResultKind.Second, PictureSlots(z))
        End If
        lastselectedColorPBHighest = z
    End Sub

    Private Sub picboxMouseLeave(ByVal sender As Object, ByVal e As EventArgs)
        Dim z As Integer

        z = Array.IndexOf(PictureSlots, sender)
        If z < 1 Then Exit Sub
        ' Restores the non-hover look: grey if the slot is selected and the palette has focus,
        ' dark grey if it is selected and a button has focus, light grey otherwise.
        If z = SelectedIndex Then

            Select Case Me.savedcolorindex
                Case 1
                    SetPicBoxBorder(ResultKind.First, PictureSlots(z))
                Case Else
                    SetPicBoxBorder(ResultKind.Fourth, PictureSlots(z))
            End Select
        Else
            SetPicBoxBorder(ResultKind.None, PictureSlots(z))
        End If
        lastselectedColorPBHighest = -1
    End Sub

    Private Sub GetPicboxNum(ByVal sender As Object, ByVal e As EventArgs)
        Dim z As Integer


        z = Array.IndexOf(PictureSlots, sender)
        If z < 1 Then Exit Sub

        ' A click selects the slot and moves the focus back to the palette.
        Me.SetPicBox1(z)

    End Sub

    Private Sub picboxDoubleClick(ByVal sender As Object, ByVal e As EventArgs)
        Dim z As Integer
        z = Array.IndexOf(PictureSlots, sender)
        If z < 1 Then Exit Sub

        ' OK saves into SelectedIndex, which the Click handler sets for the clicked slot.
        OkButton.PerformClick()
    End Sub

    Private Sub SetPicBox1(ByVal num As Integer)

        SelectedIndex = num
        ' Clicking returns the focus zone to the palette, even if Tab had moved it to a button.
        savedcolorindex = 1

        For x = 1 To 20
            SetPicBoxBorder(ResultKind.None, PictureSlots(x))
        Next

        ' Thick black border, because the pointer is over the slot that was just clicked.
        SetPicBoxBorder(ResultKind.Third, PictureSlots(SelectedIndex))
        PictureSlots(SelectedIndex).Focus()

    End Sub
    Private Sub CancelBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        Me.Close()
    End Sub

    Private Sub OKBtn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OkButton.Click

        ' The colour chooser's box and the shared settings get the same colour, as ARGB, so they stay
        ' in step.
        ColorChooserFrm.PicBox(SelectedIndex).BackColor = Me.ColorToSavePictureBox.BackColor
        AppGlobals.GridSettings.TertiaryFormats(SelectedIndex) = Me.ColorToSavePictureBox.BackColor.ToArgb
        RenderHelpers.WriteLineGroupSection(2)

        Me.Close()
    End Sub

    ''' <summary>
    ''' Sees keys before the focused control does; returning True consumes the key, and returning
    ''' False passes it on to normal processing.
    ''' </summary>
    Protected Overloads Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        Select Case keyData

            Case Keys.Tab
                ' Tab cycles palette, OK, Cancel, then palette again. Leaving the palette repaints
                ' the selected slot dark grey; returning to it redraws all slots and refocuses the
                ' selected one.
                Select Case savedcolorindex
                    Case 1
                        savedcolorindex = 2
                        SetPicBoxBorder(ResultKind.Fourth, PictureSlots(SelectedIndex))
                        OkButton.Focus()
                    Case 2
                        savedcolorindex = 3
                        SetPicBoxBorder(ResultKind.Fourth, PictureSlots(SelectedIndex))
                        CancelButton.Focus()
                    Case Else
                        savedcolorindex = 1
                        SetSavedColorPBBorders()

                End Select
                Return True
            ' Shift+Tab arrives as the combined key value and cycles the other way.
            Case Keys.Tab Or Keys.Shift

                Select Case savedcolorindex
                    Case 1
                        savedcolorindex = 3
                        SetPicBoxBorder(ResultKind.Fourth, PictureSlots(SelectedIndex))
                        CancelButton.Focus()
                    Case 2
                        savedcolorindex = 1
                        SetSavedColorPBBorders()
                    Case Else
                        savedcolorindex = 2
                        SetPicBoxBorder(ResultKind.Fourth, PictureSlots(SelectedIndex))
                        OkButton.Focus()
                End Select

                Return True
            Case Keys.Right
                Select Case savedcolorindex
                    Case 1
                        SelectedIndex += 1
                        ' Right wraps within a row of ten: 10 becomes 11 and then 1, and 20
                        ' becomes 21 and then 11.
                        If SelectedIndex = 11 Or SelectedIndex = 21 Then SelectedIndex -= 10
                        SetSavedColorPBBorders()
                        Return True
                    Case Else
                        ' With a button focused, the arrow keys fall through to default handling.
                        Return False
                End Select
            Case Keys.Left
                Select Case savedcolorindex
                    Case 1
                        SelectedIndex -= 1
                        ' Left wraps the same way: 1 becomes 0 and then 10, and 11 becomes 10 and
                        ' then 20.
                        If SelectedIndex = 0 Or SelectedIndex = 10 Then SelectedIndex += 10
                        SetSavedColorPBBorders()
                        Return True
                    Case Else
                        Return False
                End Select

            Case Keys.Up
                Select Case savedcolorindex
                    Case 1
                        ' Up and Down both switch rows, since there are only two: 3 up becomes 13,
                        ' and 13 up becomes 23, minus 20, which is 3.
                        SelectedIndex += 10
                        If SelectedIndex > 20 Then SelectedIndex -= 20
                        SetSavedColorPBBorders()
                        Return True
                    Case Else
                        Return False
                End Select

            Case Keys.Down
                Select Case savedcolorindex
                    Case 1
                        ' For example, 3 down becomes -7, plus 20, which is 13.
                        SelectedIndex -= 10
                        If SelectedIndex < 1 Then SelectedIndex += 20
                        SetSavedColorPBBorders()
                        Return True
                    Case Else
                        Return False
                End Select

            Case Keys.Enter, Keys.Space

                ' Enter or Space saves when the palette or OK has focus; with Cancel focused it
                ' only closes.
                Select Case savedcolorindex
                    Case 1, 2
                        OkButton.PerformClick()
                    Case Else
                        Me.Close()
                End Select
                Return True

            Case Else
                Return False
        End Select

    End Function

    Private Sub SaveColorFrm_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        LabelFormatter.ApplyLabelTemplate("", 0)
    End Sub


    ''' <summary>
    ''' Thick pens mark the hovered slot; black marks hover or palette focus; dark grey marks the
    ''' selection while a button has focus. A kind not listed draws nothing.
    ''' </summary>
    Private Sub SetPicBoxBorder(ByVal loc As ResultKind, ByRef picbox As PictureBox)
        Dim pencolor As Color
        Dim penWidth As Integer
        Select Case loc
            Case ResultKind.None
                pencolor = Color.LightGray
                penWidth = 1
                PlotHelpers.DrawBorderImage(pencolor, penWidth, picbox)
            Case ResultKind.Second
                pencolor = Color.Black
                penWidth = 3
                PlotHelpers.DrawBorderImage(pencolor, penWidth, picbox)
            Case ResultKind.First
                pencolor = Color.Gray
                penWidth = 3
                PlotHelpers.DrawBorderImage(pencolor, penWidth, picbox)
            Case ResultKind.Third
                pencolor = Color.Black
                penWidth = 5
                PlotHelpers.DrawBorderImage(pencolor, penWidth, picbox)


            Case ResultKind.Fourth
                pencolor = Color.DarkGray
                penWidth = 3
                PlotHelpers.DrawBorderImage(pencolor, penWidth, picbox)

            Case ResultKind.Fifth
                pencolor = Color.DarkGray
                penWidth = 5
                PlotHelpers.DrawBorderImage(pencolor, penWidth, picbox)

        End Select
    End Sub

    ''' <summary>
    ''' Redraws all twenty slots from SelectedIndex, the hovered slot and the focus zone, so the key
    ''' handlers only change that state and then call this.
    ''' </summary>
    Private Sub SetSavedColorPBBorders()
        Dim y As Integer

        For y = 1 To 20

            If y = SelectedIndex Then

                ' Selected and hovered: thick border, black in the palette zone and dark grey
                ' otherwise.
                If y = lastselectedColorPBHighest Then
                    Select Case savedcolorindex
                        Case 1
                            SetPicBoxBorder(ResultKind.Third, PictureSlots(y))
                        Case Else
                            SetPicBoxBorder(ResultKind.Fifth, PictureSlots(y))
                    End Select
                Else
                    ' Callers reach here only in the palette zone, so the selected slot gets the
                    ' palette's grey border.
                    SetPicBoxBorder(ResultKind.First, PictureSlots(y))
                End If
            Else
                If y = lastselectedColorPBHighest Then
                    SetPicBoxBorder(ResultKind.Second, PictureSlots(y))
                Else
                    SetPicBoxBorder(ResultKind.None, PictureSlots(y))
                End If

            End If
        Next

        ' Focus follows the selection, so the palette keeps keyboard focus.
        PictureSlots(SelectedIndex).Focus()

    End Sub


End Class
End Namespace
