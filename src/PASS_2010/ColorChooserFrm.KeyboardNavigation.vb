' Runs the color chooser form's keyboard handling by overriding ProcessCmdKey, so Tab, Shift+Tab,
' the arrow keys, Enter and Space are acted on before the focused control sees them. Focus moves
' through numbered stops kept in _activeArea, in a fixed cycle whose way back into the tab control
' is picked by _columnCount. Selection in the swatch grids is kept in _selectedIndex, with one
' numbering for all three grids: 1 to 88 for basic colors, 89 to 108 for shades and 109 to 128 for
' recent colors. _greenValue uses the same numbering to mark one swatch that keeps a thin frame.
' Each move redraws the frames from images built at the start of every call, then reports the new
' swatch through SelectBasicColor, SelectShadeColor or SelectRecentColor.
#Region "Imports"

Imports RENLEVO1
Imports System.Math
#End Region

Namespace PASS_2010
Partial Public NotInheritable Class ColorChooserFrm
    Inherits System.Windows.Forms.Form

#Region "Overrides and Processing of Keystrokes (Arrow Keys)"

    ''' <summary>
    ''' Handles Tab, Shift+Tab, the arrow keys, Enter and Space to move the focus and the selection frame between the swatches and controls.
    ''' </summary>
    ''' <param name="msg">Windows Message being intercepted</param>
    ''' <param name="keyData">Key Data</param>
    ''' <returns>True if the key was handled; False if not.</returns>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        ' Three pens at width 1 (white, light gray and black) draw the thin frames, and the black
        ' pen at width 3 draws the selection frame. All four are disposed once drawing ends, since
        ' each bitmap keeps what was drawn on it after its Graphics and pens are gone.
        Dim pn1slp As New Pen(Color.White, 1)
        Dim pn3lgy As New Pen(Color.LightGray, 1)
        Dim pn3blk As New Pen(Color.Black, 1)
        Dim pn10blk As New Pen(Color.Black, 3)
        ' Six frame images are built on every keystroke, before the key is looked at. dr and dr2
        ' carry the width-3 selection frame, at basic size and at recent size. dr4 and dr3 carry a
        ' thin black frame at those same two sizes. drb7 carries a light-gray thin frame and drc7
        ' a white one, both at basic size.
        Dim dr As Drawing.Bitmap
        Dim dr2 As Drawing.Bitmap
        Dim dr4 As Drawing.Bitmap
        Dim dr3 As Drawing.Bitmap
        Dim drb7 As Drawing.Bitmap
        Dim drc7 As Drawing.Bitmap
        Dim grfx As Drawing.Graphics
        Dim grfx2 As Drawing.Graphics
        Dim grfx4 As Drawing.Graphics
        Dim grfx3 As Drawing.Graphics
        Dim grfxb7 As Drawing.Graphics
        Dim grfxc7 As Drawing.Graphics
        ' Each image takes its size from the first swatch of its grid, so every swatch in a grid
        ' is expected to match that size. The PicBox shade swatches receive the recent-sized
        ' images dr2 and dr3.
        dr = New Drawing.Bitmap(BasicColorsPB(1).Width, BasicColorsPB(1).Height)
        grfx = Drawing.Graphics.FromImage(dr)
        dr2 = New Drawing.Bitmap(RecentColorsPB(1).Width, RecentColorsPB(1).Height)
        grfx2 = Drawing.Graphics.FromImage(dr2)
        dr4 = New Drawing.Bitmap(BasicColorsPB(1).Width, BasicColorsPB(1).Height)
        grfx4 = Drawing.Graphics.FromImage(dr4)
        dr3 = New Drawing.Bitmap(RecentColorsPB(1).Width, RecentColorsPB(1).Height)
        grfx3 = Drawing.Graphics.FromImage(dr3)
        drb7 = New Drawing.Bitmap(BasicColorsPB(1).Width, BasicColorsPB(1).Height)
        grfxb7 = Drawing.Graphics.FromImage(drb7)
        drc7 = New Drawing.Bitmap(BasicColorsPB(1).Width, BasicColorsPB(1).Height)
        grfxc7 = Drawing.Graphics.FromImage(drc7)

        ' Rectangles are drawn at Width - 1 and Height - 1 because DrawRectangle's outline reaches
        ' one pixel past the given width and height; at full size the right and bottom edges would
        ' fall outside the bitmap. The width-3 line is centred on the edge, so part of it is
        ' clipped at the border.
        grfx.DrawRectangle(pn10blk, 0, 0, BasicColorsPB(1).Width - 1, BasicColorsPB(1).Height - 1)
        grfx2.DrawRectangle(pn10blk, 0, 0, RecentColorsPB(1).Width - 1, RecentColorsPB(1).Height - 1)
        grfx4.DrawRectangle(pn3blk, 0, 0, BasicColorsPB(1).Width - 1, BasicColorsPB(1).Height - 1)
        grfx3.DrawRectangle(pn3blk, 0, 0, RecentColorsPB(1).Width - 1, RecentColorsPB(1).Height - 1)
        grfxb7.DrawRectangle(pn3lgy, 0, 0, BasicColorsPB(1).Width - 1, BasicColorsPB(1).Height - 1)
        grfxc7.DrawRectangle(pn1slp, 0, 0, BasicColorsPB(1).Width - 1, BasicColorsPB(1).Height - 1)
        ' The Graphics objects and pens are released as soon as the frames are drawn. The bitmaps
        ' are kept, because they are assigned to swatch Image properties below.
        grfx.Dispose()
        grfx2.Dispose()
        grfx4.Dispose()
        grfx3.Dispose()
        grfxb7.Dispose()
        grfxc7.Dispose()
        pn1slp.Dispose()
        pn3lgy.Dispose()
        pn3blk.Dispose()
        pn10blk.Dispose()

        ' keyData holds the key code together with its modifier flags, so each Case matches one
        ' exact combination. Shift+Tab matches only its own Case, while Ctrl+Right, for example,
        ' matches none.
        Dim key As Keys = keyData

        Select Case key
            ' Every Tab branch ends with bHandled set to True, so the form's own tab order is
            ' never used. The next stop comes only from _activeArea, which means a control added
            ' to the form is reached by keyboard only once it has a place in both cycles here.
            Case Keys.Tab
                ' These four steps run on every Tab press, whatever the area. _selectedIndex drops
                ' to -1, and only the branches that enter a grid set it again and draw the
                ' selection frame.
                CreateSwatchImages()
                _selectedIndex = -1
                SetIndicatorsWhite()
                RefreshDisplay()

                ' In the forward cycle, basic grid 2 goes to the radio buttons 6, then 7, 8 and 9
                ' for the red, green and blue boxes, then shades 17 and recent colors 18. Next
                ' come 19, 20 and 21 for the OK, confirm and cancel buttons, then a tab control
                ' stop chosen by _columnCount. Areas 3 to 5, 10 to 16 and 22 to 23 form side paths
                ' that each end at 6.
                Select Case _activeArea
                    ' -1 is the state before any stop has been reached; like area 1, it enters the
                    ' basic grid at swatch 1.
                    Case -1
                        _activeArea = 2
                        _selectedIndex = 1
                        BasicColorsPB(1).Focus()
                        ' The width-3 frame shows swatch 1 as selected, in step with
                        ' _selectedIndex = 1 just above.
                        BasicColorsPB(1).Image = dr
                    Case 1
                        _activeArea = 2
                        _selectedIndex = 1
                        BasicColorsPB(1).Focus()
                        BasicColorsPB(1).Image = dr

                    Case 2
                        ' Leaving the basic grid rebuilds its frames in three passes, so the
                        ' selection frame goes away but the fixed frames stay: clear all 88
                        ' swatches, give 73 to 80 a thin black frame, then mark the swatch at
                        ' _greenValue.
                        For q As Integer = 1 To 88
                            ' clear the frames on all of the basic color swatches
                            BasicColorsPB(q).Image = Nothing
                        Next
                        For q As Integer = 73 To 80
                            BasicColorsPB(q).Image = dr4
                        Next

                        ' The loop acts only when q equals _greenValue, so exactly one swatch is
                        ' marked when _greenValue is 1 to 88, and none otherwise. The frame
                        ' depends on the index: 73 to 80 get light gray, the listed indexes thin
                        ' black, and the rest white. For example, 20 gets dr4 and 21 gets drc7.
                        For q As Integer = 1 To 88
                            Select Case q
                                Case _greenValue
                                    Select Case _greenValue
                                        Case 73 To 80
                                            BasicColorsPB(_greenValue).Image = drb7
                                        Case 1, 9, 17, 18, 19, 20, 25, 26, 27, 28, 33, 34, 35, 36, 41, 49, 57, 65
                                            BasicColorsPB(_greenValue).Image = dr4
                                        Case Else
                                            BasicColorsPB(_greenValue).Image = drc7
                                    End Select
                            End Select
                        Next
                        _activeArea = 6
                        _selectedIndex = -1

                        ' Focus goes to whichever radio button is checked, so the checked button
                        ' is the stop for the group.
                        If TransparentRadioButton.Checked = True Then
                            TransparentRadioButton.Focus()
                        Else
                            SolidRadioButton.Focus()
                        End If
                    ' Area 3 is the tab control stop reached from 21 when _columnCount is 3. The
                    ' indicators turn black while the preview box has focus and turn white again
                    ' through the SetIndicatorsWhite call at the top of the next Tab.
                    Case 3
                        _activeArea = 4
                        SetIndicatorsBlack()
                        PreviewPictureBox.Focus()
                    Case 4
                        ' PaintRightArrowButton runs as focus reaches the swatch box, where Up and
                        ' Down step the spectrum.
                        _activeArea = 5
                        PaintRightArrowButton()
                        SwatchPictureBox.Focus()
                    Case 5
                        _activeArea = 6
                        If TransparentRadioButton.Checked = True Then
                            TransparentRadioButton.Focus()
                        Else
                            SolidRadioButton.Focus()
                        End If
                    ' Stops 6 to 9 pass through the radio buttons and then the red, green and blue
                    ' boxes, repeating SetIndicatorsWhite and RefreshDisplay after each focus
                    ' change.
                    Case 6
                        _activeArea = 7
                        RedSpinBox.Focus()
                        SetIndicatorsWhite()
                        RefreshDisplay()
                    Case 7
                        _activeArea = 8
                        GreenSpinBox.Focus()
                        SetIndicatorsWhite()
                        RefreshDisplay()
                    Case 8
                        _activeArea = 9
                        BlueSpinBox.Focus()
                        SetIndicatorsWhite()
                        RefreshDisplay()
                    Case 9
                        ' From the blue box the cycle enters the shade grid at its first swatch.
                        ' Index 89 is PicBox(1), because shade indexes map to PicBox by
                        ' subtracting 88.
                        _activeArea = 17
                        _selectedIndex = 89
                        PicBox(1).Focus()
                        PicBox(1).Image = dr2

                    ' Area 10 is the tab control stop reached when _columnCount is 4. From there
                    ' Tab visits the alpha box, CancelButton, SpinBox3, SpinBox2 and SpinBox1
                    ' (which take hue, saturation and luminosity under Enter in area 12), and then
                    ' the reset button.
                    Case 10

                        _activeArea = 11
                        AlphaSpinBox.Focus()
                    Case 11

                        _activeArea = 12
                        CancelButton.Focus()
                    Case 12
                        _activeArea = 13
                        SpinBox3.Focus()
                    Case 13
                        _activeArea = 14
                        SpinBox2.Focus()
                    Case 14
                        _activeArea = 15
                        SpinBox1.Focus()
                    Case 15
                        _activeArea = 16
                        ResetButton.Focus()

                    Case 16
                        _activeArea = 6
                        _selectedIndex = -1
                        If TransparentRadioButton.Checked = True Then
                            TransparentRadioButton.Focus()
                        Else
                            SolidRadioButton.Focus()
                        End If
                    Case 17
                        ' Moving from shades to recent colors sets _selectedIndex to 109, the
                        ' first recent index, and puts the selection frame on RecentColorsPB(1).
                        _activeArea = 18
                        _selectedIndex = 109
                        ' The shade frames are cleared, and PicBox(_greenValue - 88) gets the thin
                        ' frame only when that offset is 1 to 20, that is, when _greenValue is 89
                        ' to 108. For example, 95 marks PicBox(7).
                        For n As Integer = 1 To 20
                            PicBox(n).Image = Nothing
                        Next

                        For n As Integer = 1 To 20
                            Select Case n
                                Case _greenValue - 88
                                    PicBox(_greenValue - 88).Image = dr3
                                Case Else

                            End Select

                        Next

                        RecentColorsPB(1).Image = dr2

                    Case 18
                        ' Leaving recent colors for the OK button clears the selection and redraws
                        ' the recent frames the same way, with offset 108. For example, a
                        ' _greenValue of 115 marks RecentColorsPB(7).
                        _activeArea = 19
                        _selectedIndex = -1
                        For n As Integer = 1 To 20
                            RecentColorsPB(n).Image = Nothing
                        Next

                        For n As Integer = 1 To 20
                            Select Case n
                                Case _greenValue - 108
                                    RecentColorsPB(_greenValue - 108).Image = dr3

                                Case Else

                            End Select

                        Next

                        OkButton.Focus()
                    Case 19
                        _activeArea = 20
                        ConfirmButton.Focus()

                    Case 20
                        _activeArea = 21
                        CancelButton.Focus()

                    Case 21
                        ' After the cancel button, the cycle returns to the tab control stop for
                        ' the page in _columnCount: 1 leads to area 1, 2 to 22, 3 to 3 and 4 to
                        ' 10. Any other value leaves _activeArea at 21, so the next Tab runs this
                        ' same branch again.
                        Select Case _columnCount
                            Case 1
                                _activeArea = 1

                            Case 2
                                _activeArea = 22

                            Case 3
                                _activeArea = 3

                            Case 4
                                _activeArea = 10

                        End Select
                        TabControl1.Focus()

                    Case 22
                        _activeArea = 23
                        ListBoxNamedColors.Focus()

                    Case 23
                        _activeArea = 6
                        _selectedIndex = -1
                        If TransparentRadioButton.Checked = True Then
                            TransparentRadioButton.Focus()
                        Else
                            SolidRadioButton.Focus()
                        End If

                    Case Else

                End Select

                ' Tab is consumed even when _activeArea matches no Case and no focus moves.
                bHandled = True

            ' Shift+Tab walks the same stops in reverse, each area going back to the one that
            ' leads to it on Tab. Area 6 is reached on Tab from 2, 23, 5 or 16, so it goes back to
            ' one of those according to _columnCount (1, 2, 3 or 4).
            Case Keys.Tab Or Keys.Shift
                CreateSwatchImages()
                _selectedIndex = -1
                SetIndicatorsWhite()
                RefreshDisplay()

                Select Case _activeArea
                    Case -1
                        _activeArea = 2
                        _selectedIndex = 1
                        BasicColorsPB(1).Focus()
                        BasicColorsPB(1).Image = dr
                    ' The tab control stops 1, 3, 10 and 22 all go back to the cancel button at
                    ' 21, the stop that leads to each of them on Tab.
                    Case 1
                        _activeArea = 21
                        CancelButton.Focus()
                    Case 2

                        ' Going back from the basic grid to its tab stop restores the fixed frames
                        ' and the _greenValue mark, exactly as leaving forward does, with no
                        ' swatch left selected.
                        _activeArea = 1

                        For n As Integer = 1 To 88
                            ' clear the frames on all of the basic color swatches
                            BasicColorsPB(n).Image = Nothing
                        Next

                        For n As Integer = 73 To 80
                            BasicColorsPB(n).Image = dr4
                        Next

                        For n As Integer = 1 To 88
                            Select Case n
                                Case _greenValue
                                    Select Case _greenValue
                                        Case 73 To 80
                                            BasicColorsPB(_greenValue).Image = drb7
                                        Case 1, 9, 17, 18, 19, 20, 25, 26, 27, 28, 33, 34, 35, 36, 41, 49, 57, 65
                                            BasicColorsPB(_greenValue).Image = dr4
                                        Case Else
                                            BasicColorsPB(_greenValue).Image = drc7
                                    End Select
                            End Select
                        Next

                        TabControl1.Focus()
                    Case 3
                        _activeArea = 21
                        CancelButton.Focus()
                    Case 4
                        _activeArea = 3
                        SetIndicatorsWhite()
                        TabControl1.Focus()
                    Case 5
                        ' Backing into the preview box from the swatch box turns the indicators
                        ' black, as the forward step does, and RefreshDisplay runs again after
                        ' that change.
                        _activeArea = 4
                        SetIndicatorsBlack()
                        RefreshDisplay()
                        PreviewPictureBox.Focus()
                    Case 6
                        Select Case _columnCount
                            Case 1
                                _activeArea = 2
                                _selectedIndex = 1
                                BasicColorsPB(1).Focus()
                                BasicColorsPB(1).Image = dr
                            Case 2
                                _activeArea = 23
                                ListBoxNamedColors.Focus()
                            Case 3
                                _activeArea = 5
                                PaintRightArrowButton()
                                SwatchPictureBox.Focus()
                            Case 4
                                _activeArea = 16
                                ResetButton.Focus()
                                _selectedIndex = -1
                        End Select
                    Case 7
                        _activeArea = 6
                        If TransparentRadioButton.Checked = True Then
                            TransparentRadioButton.Focus()
                        Else
                            SolidRadioButton.Focus()
                        End If
                    Case 8
                        _activeArea = 7
                        RedSpinBox.Focus()
                        SetIndicatorsWhite()
                        RefreshDisplay()
                    Case 9
                        _activeArea = 8
                        GreenSpinBox.Focus()
                        SetIndicatorsWhite()
                        RefreshDisplay()
                    Case 10
                        _activeArea = 21
                        CancelButton.Focus()
                    Case 11
                        _activeArea = 10
                        TabControl1.Focus()
                    Case 12
                        _activeArea = 11
                        AlphaSpinBox.Focus()
                    Case 13
                        _activeArea = 12
                        CancelButton.Focus()
                    Case 14
                        _activeArea = 13
                        SpinBox3.Focus()
                    Case 15
                        _activeArea = 14
                        SpinBox2.Focus()
                    Case 16
                        _activeArea = 15
                        SpinBox1.Focus()
                    Case 17
                        ' Going back from shades to the blue box removes the shade selection frame
                        ' and leaves only the mark at _greenValue - 88.
                        _activeArea = 9
                        BlueSpinBox.Focus()
                        For i As Integer = 1 To 20
                            ' clear the frames on all of the shade swatches
                            PicBox(i).Image = Nothing
                        Next

                        For i As Integer = 1 To 20
                            Select Case i
                                Case _greenValue - 88
                                    PicBox(_greenValue - 88).Image = dr3
                                Case Else

                            End Select

                        Next

                    Case 18
                        ' Going back from recent colors to shades first clears the recent grid
                        ' down to its _greenValue mark. It then sets _selectedIndex to 89 and
                        ' frames and focuses PicBox(1).
                        _activeArea = 17
                        _selectedIndex = 89
                        For i As Integer = 1 To 20
                            ' clear the frames on all of the recent color swatches
                            RecentColorsPB(i).Image = Nothing
                        Next


                        For i As Integer = 1 To 20
                            Select Case i
                                Case _greenValue - 108
                                    RecentColorsPB(_greenValue - 108).Image = dr3
                                Case Else

                            End Select

                        Next

                        PicBox(1).Focus()
                        PicBox(1).Image = dr2
                    ' From the OK button, Shift+Tab re-enters the recent grid at its first swatch,
                    ' index 109.
                    Case 19
                        _activeArea = 18
                        _selectedIndex = 109
                        RecentColorsPB(1).Image = dr2
                        RecentColorsPB(1).Focus()
                    Case 20
                        _activeArea = 19
                        OkButton.Focus()
                    Case 21
                        _activeArea = 20
                        ConfirmButton.Focus()

                    Case 22
                        _activeArea = 21
                        CancelButton.Focus()

                    Case 23
                        _activeArea = 22
                        TabControl1.Focus()
                    Case Else

                End Select

                bHandled = True

            ' Each arrow key checks the focused box first. With the preview box focused, Right
            ' slides the panels and returns at once, before any grid logic runs.
            Case Keys.Right
                If PreviewPictureBox.Focused = True Then
                    Call SlideQuadPanels()
                    bHandled = True
                    Return bHandled
                End If

                ' Comparison binds tighter than Or, so this test holds when _activeArea is 2, 17
                ' or 18. The grid that moves is then chosen by the range of _selectedIndex, not by
                ' the area.
                If (_activeArea = 2) Or (_activeArea = 17) Or (_activeArea = 18) = True Then
                    Select Case _selectedIndex
                        ' The basic grid is numbered column by column, eight swatches per column
                        ' across eleven columns. Right adds 8 to move one column over and wraps
                        ' from the last column to the first in the same row: 85 + 8 = 93, which
                        ' becomes 5.
                        Case 1 To 88
                            ' Basic colors
                            _selectedIndex += 8
                            If _selectedIndex > 88 Then
                                _selectedIndex -= 88
                            End If


                            ' Every move redraws all basic frames in this order: clear, thin
                            ' frames on 73 to 80, the _greenValue mark, then the new selection.
                            ' Because the width-3 frame comes last, it replaces any other frame on
                            ' the selected swatch.
                            For i As Integer = 1 To 88
                                ' clear the frames on all of the basic color swatches
                                BasicColorsPB(i).Image = Nothing
                            Next

                            For i As Integer = 73 To 80
                                BasicColorsPB(i).Image = dr4
                            Next

                            For i As Integer = 1 To 88
                                Select Case i
                                    Case _greenValue
                                        Select Case _greenValue
                                            Case 73 To 80
                                                BasicColorsPB(_greenValue).Image = drb7
                                            Case 1, 9, 17, 18, 19, 20, 25, 26, 27, 28, 33, 34, 35, 36, 41, 49, 57, 65
                                                BasicColorsPB(_greenValue).Image = dr4
                                            Case Else
                                                BasicColorsPB(_greenValue).Image = drc7
                                        End Select
                                End Select
                            Next
                            ' SelectBasicColor receives the grid index 1 to 88. The shade and
                            ' recent branches pass the swatch number instead, with 88 or 108
                            ' subtracted.
                            SelectBasicColor(_selectedIndex)
                            BasicColorsPB(_selectedIndex).Image = dr

                        ' The 20 shades form two rows of ten, 89 to 98 and 99 to 108. Right steps
                        ' by one and wraps within the row: 98 becomes 99 and is set back to 89,
                        ' and 108 becomes 109 and is set back to 99.
                        Case 89 To 108
                            ' Shade colors
                            _selectedIndex += 1

                            If _selectedIndex = 99 Or _selectedIndex = 109 Then
                                _selectedIndex -= 10
                            End If


                            For i As Integer = 1 To 20
                                ' clear the frames on all of the shade swatches
                                PicBox(i).Image = Nothing
                            Next

                            For i As Integer = 1 To 20
                                Select Case i
                                    Case _greenValue - 88
                                        PicBox(_greenValue - 88).Image = dr3
                                    Case Else

                                End Select

                            Next

                            SelectShadeColor(_selectedIndex - 88)
                            PicBox(_selectedIndex - 88).Image = dr2
                        ' Any _selectedIndex outside 1 to 108 takes this branch. Recent colors use
                        ' the same two rows of ten at 109 to 118 and 119 to 128, so 118 becomes
                        ' 119 and then 109, and 128 becomes 129 and then 119.
                        Case Else
                            ' Recent colors
                            _selectedIndex += 1


                            If _selectedIndex = 119 Or _selectedIndex = 129 Then
                                _selectedIndex -= 10
                            End If


                            For i As Integer = 1 To 20
                                ' clear the frames on all of the recent color swatches
                                RecentColorsPB(i).Image = Nothing
                            Next

                            For i As Integer = 1 To 20
                                Select Case i
                                    Case _greenValue - 108
                                        RecentColorsPB(_greenValue - 108).Image = dr3

                                    Case Else

                                End Select

                            Next

                            SelectRecentColor(_selectedIndex - 108)
                            RecentColorsPB(_selectedIndex - 108).Image = dr2

                    End Select

                    ' Outside the three grids, Right is left unhandled for the focused control.
                    bHandled = True
                Else
                    bHandled = False
                End If




            ' Left mirrors Right. The preview box slides left, and in the grids the index steps
            ' back one column or one swatch and wraps the other way.
            Case Keys.Left
                If PreviewPictureBox.Focused = True Then
                    Call SlideLeft()
                    bHandled = True
                    Return bHandled
                End If

                If (_activeArea = 2) Or (_activeArea = 17) Or (_activeArea = 18) = True Then

                    Select Case _selectedIndex
                        ' Left moves one column back, and below 1 it wraps to the last column in
                        ' the same row: 3 - 8 = -5, plus 88 gives 83.
                        Case 1 To 88
                            ' Basic colors
                            _selectedIndex -= 8
                            If _selectedIndex < 1 Then
                                _selectedIndex += 88
                            End If

                            For i As Integer = 1 To 88
                                ' clear the frames on all of the basic color swatches
                                BasicColorsPB(i).Image = Nothing
                            Next

                            For i As Integer = 73 To 80
                                BasicColorsPB(i).Image = dr4
                            Next

                            For i As Integer = 1 To 88
                                Select Case i
                                    Case _greenValue
                                        Select Case _greenValue
                                            Case 73 To 80
                                                BasicColorsPB(_greenValue).Image = drb7
                                            Case 1, 9, 17, 18, 19, 20, 25, 26, 27, 28, 33, 34, 35, 36, 41, 49, 57, 65
                                                BasicColorsPB(_greenValue).Image = dr4
                                            Case Else
                                                BasicColorsPB(_greenValue).Image = drc7
                                        End Select
                                End Select
                            Next

                            SelectBasicColor(_selectedIndex)
                            BasicColorsPB(_selectedIndex).Image = dr

                        Case 89 To 108
                            ' Shade colors
                            _selectedIndex -= 1

                            ' Stepping left off the start of a shade row gives 88 or 98, and
                            ' adding 10 moves to the end of that row, so 89 goes to 98 and 99 goes
                            ' to 108.
                            If _selectedIndex = 88 Or _selectedIndex = 98 Then
                                _selectedIndex += 10

                            End If

                            For i As Integer = 1 To 20
                                ' clear the frames on all of the shade swatches
                                PicBox(i).Image = Nothing
                            Next

                            For i As Integer = 1 To 20
                                Select Case i
                                    Case _greenValue - 88
                                        PicBox(_greenValue - 88).Image = dr3
                                    Case Else

                                End Select

                            Next

                            SelectShadeColor(_selectedIndex - 88)
                            PicBox(_selectedIndex - 88).Image = dr2

                        Case Else
                            ' Recent colors
                            _selectedIndex -= 1


                            ' Recent rows wrap the same way: 109 goes to 118 and 119 goes to 128.
                            If _selectedIndex = 108 Or _selectedIndex = 118 Then
                                _selectedIndex += 10
                            End If


                            For i As Integer = 1 To 20
                                ' clear the frames on all of the recent color swatches
                                RecentColorsPB(i).Image = Nothing
                            Next

                            For i As Integer = 1 To 20
                                Select Case i
                                    Case _greenValue - 108
                                        RecentColorsPB(_greenValue - 108).Image = dr3

                                    Case Else

                                End Select

                            Next

                            SelectRecentColor(_selectedIndex - 108)
                            RecentColorsPB(_selectedIndex - 108).Image = dr2

                    End Select

                    bHandled = True
                Else
                    bHandled = False
                End If

            ' Up checks two boxes before the grids: the preview box slides up and the swatch box
            ' steps the spectrum up, and each returns at once.
            Case Keys.Up
                If PreviewPictureBox.Focused = True Then
                    Call SlideUp()
                    bHandled = True
                    Return bHandled
                End If
                If SwatchPictureBox.Focused = True Then
                    Call StepSpectrumUp()
                    bHandled = True
                    Return bHandled
                End If
                If (_activeArea = 2) Or (_activeArea = 17) Or (_activeArea = 18) = True Then

                    Select Case _selectedIndex
                        Case 1 To 88
                            ' Basic colors: x, x+8, x+16, x+24, x+32, x+40, x+48, x+56, x+64, x+72, and x+80

                            _selectedIndex -= 1

                            ' Up moves one swatch within a column of eight. Stepping above a
                            ' column's top gives 0 or a multiple of 8 up to 80, and adding 8 wraps
                            ' to the bottom of the same column. For example, 1 becomes 0 and then
                            ' 8, and 9 becomes 8 and then 16.
                            Select Case _selectedIndex
                                Case 0, 8, 16, 24, 32, 40, 48, 56, 64, 72, 80
                                    _selectedIndex += 8
                                Case Else

                            End Select

                            For i As Integer = 1 To 88
                                ' clear the frames on all of the basic color swatches
                                BasicColorsPB(i).Image = Nothing
                            Next

                            For i As Integer = 73 To 80
                                BasicColorsPB(i).Image = dr4
                            Next

                            For i As Integer = 1 To 88
                                Select Case i
                                    Case _greenValue
                                        Select Case _greenValue
                                            Case 73 To 80
                                                BasicColorsPB(_greenValue).Image = drb7
                                            Case 1, 9, 17, 18, 19, 20, 25, 26, 27, 28, 33, 34, 35, 36, 41, 49, 57, 65
                                                BasicColorsPB(_greenValue).Image = dr4
                                            Case Else
                                                BasicColorsPB(_greenValue).Image = drc7
                                        End Select
                                End Select
                            Next
                            SelectBasicColor(_selectedIndex)
                            BasicColorsPB(_selectedIndex).Image = dr

                        Case 89 To 108
                            ' Shade colors
                            _selectedIndex -= 10
                            ' Shades move between the two rows by 10, and going above the first
                            ' row adds 20 to wrap to the second. For example, 92 - 10 = 82, plus
                            ' 20 gives 102.
                            If _selectedIndex <= 88 Then
                                _selectedIndex += 20
                            End If

                            For i As Integer = 1 To 20
                                ' clear the frames on all of the shade swatches
                                PicBox(i).Image = Nothing
                            Next

                            For i As Integer = 1 To 20
                                Select Case i
                                    Case _greenValue - 88
                                        PicBox(_greenValue - 88).Image = dr3
                                    Case Else

                                End Select

                            Next

                            SelectShadeColor(_selectedIndex - 88)
                            PicBox(_selectedIndex - 88).Image = dr2

                        Case Else
                            ' Recent colors
                            _selectedIndex -= 10
                            ' Recent rows wrap the same way: 112 - 10 = 102, plus 20 gives 122.
                            If _selectedIndex <= 108 Then
                                _selectedIndex += 20
                            End If

                            For i As Integer = 1 To 20
                                ' clear the frames on all of the recent color swatches
                                RecentColorsPB(i).Image = Nothing
                            Next

                            For i As Integer = 1 To 20
                                Select Case i
                                    Case _greenValue - 108
                                        RecentColorsPB(_greenValue - 108).Image = dr3

                                    Case Else

                                End Select

                            Next

                            SelectRecentColor(_selectedIndex - 108)
                            RecentColorsPB(_selectedIndex - 108).Image = dr2

                    End Select

                    bHandled = True
                Else
                    ' Outside the grids, Up matters only in area 6, where it checks the
                    ' transparent button if solid was checked. The key is taken in area 6
                    ' whichever button was checked, so the radio group's own arrow handling never
                    ' runs there.
                    Select Case _activeArea
                        Case 6
                            If SolidRadioButton.Checked = True Then
                                TransparentRadioButton.Checked = True
                                TransparentRadioButton.Focus()
                            End If
                            bHandled = True
                        Case Else
                            bHandled = False
                    End Select
                End If

            ' Down mirrors Up: the preview box slides down and the swatch box steps the spectrum
            ' down.
            Case Keys.Down
                If PreviewPictureBox.Focused = True Then
                    Call SlideDown()
                    bHandled = True
                    Return bHandled
                End If
                If SwatchPictureBox.Focused = True Then
                    Call StepSpectrumDown()
                    bHandled = True
                    Return bHandled
                End If
                If (_activeArea = 2) Or (_activeArea = 17) Or (_activeArea = 18) = True Then

                    Select Case _selectedIndex
                        Case 1 To 88
                            ' Basic colors: x, x+8, x+16, x+24, x+32, x+40, x+48, x+56, x+64, x+72, and x+80

                            _selectedIndex += 1

                            ' Stepping past a column's bottom gives 9, 17 and so on up to 89, the
                            ' top of the next column, and subtracting 8 wraps to the top of the
                            ' same column. For example, 8 becomes 9 and then 1, and 88 becomes 89
                            ' and then 81.
                            Select Case _selectedIndex
                                Case 9, 17, 25, 33, 41, 49, 57, 65, 73, 81, 89
                                    _selectedIndex -= 8
                                Case Else

                            End Select

                            For i As Integer = 1 To 88
                                ' clear the frames on all of the basic color swatches
                                BasicColorsPB(i).Image = Nothing
                            Next

                            For i As Integer = 73 To 80
                                BasicColorsPB(i).Image = dr4
                            Next

                            For i As Integer = 1 To 88
                                Select Case i
                                    Case _greenValue
                                        Select Case _greenValue
                                            Case 73 To 80
                                                BasicColorsPB(_greenValue).Image = drb7
                                            Case 1, 9, 17, 18, 19, 20, 25, 26, 27, 28, 33, 34, 35, 36, 41, 49, 57, 65
                                                BasicColorsPB(_greenValue).Image = dr4
                                            Case Else
                                                BasicColorsPB(_greenValue).Image = drc7
                                        End Select
                                End Select
                            Next
                            SelectBasicColor(_selectedIndex)
                            BasicColorsPB(_selectedIndex).Image = dr

                        Case 89 To 108
                            ' Shade colors
                            _selectedIndex += 10

                            ' In the second shade row, 102 + 10 = 112 is over 108, so subtracting
                            ' 20 gives 92, the same position in the first row.
                            If _selectedIndex > 108 Then
                                _selectedIndex -= 20
                            End If


                            For i As Integer = 1 To 20
                                ' clear the frames on all of the shade swatches
                                PicBox(i).Image = Nothing
                            Next

                            For i As Integer = 1 To 20
                                Select Case i
                                    Case _greenValue - 88
                                        PicBox(_greenValue - 88).Image = dr3
                                    Case Else

                                End Select

                            Next

                            SelectShadeColor(_selectedIndex - 88)
                            PicBox(_selectedIndex - 88).Image = dr2

                        Case Else
                            ' Recent colors
                            _selectedIndex += 10

                            ' Recent colors wrap the same way: 122 + 10 = 132 becomes 112.
                            If _selectedIndex > 128 Then
                                _selectedIndex -= 20
                            End If


                            For i As Integer = 1 To 20
                                ' clear the frames on all of the recent color swatches
                                RecentColorsPB(i).Image = Nothing
                            Next

                            For i As Integer = 1 To 20
                                Select Case i
                                    Case _greenValue - 108
                                        RecentColorsPB(_greenValue - 108).Image = dr3

                                    Case Else

                                End Select

                            Next

                            SelectRecentColor(_selectedIndex - 108)
                            RecentColorsPB(_selectedIndex - 108).Image = dr2

                    End Select

                    bHandled = True
                Else
                    ' In area 6, Down checks the solid button if transparent was checked, the
                    ' reverse of Up.
                    Select Case _activeArea
                        Case 6
                            If TransparentRadioButton.Checked = True Then
                                SolidRadioButton.Checked = True
                                SolidRadioButton.Focus()
                            End If
                            bHandled = True
                        Case Else
                            bHandled = False
                    End Select
                End If

            ' Enter and Space are taken in every area, so they never reach the focused control;
            ' what they do depends only on _activeArea.
            Case Keys.Enter, Keys.Space
                Select Case _activeArea
                    Case 12
                        _activeArea = 12

                        ' In area 12, the main preview's background becomes the highlight color,
                        ' and its RGB parts are converted to HSL. The hue, saturation and
                        ' luminosity go into SpinBox3, SpinBox2 and SpinBox1 before
                        ' PaintColorWheel runs.
                        Charting.ColorConversion.HighlightColor = MainPictureBox.BackColor
                        Dim r As Charting.ColorConversion.HslValue = Charting.ColorConversion.RgbToHsl(Charting.ColorConversion.HighlightColor.R, Charting.ColorConversion.HighlightColor.G, Charting.ColorConversion.HighlightColor.B)

                        SpinBox3.Value = r.Hue
                        SpinBox2.Value = r.Saturation
                        SpinBox1.Value = r.Luminosity


                        PaintColorWheel()
                    Case 16

                        _activeArea = 16
                        Dim DGResult As System.Windows.Forms.DialogResult
                        ' Area 16, the reset button's stop, shows the first DialogFactory color
                        ' dialog with ShowDialog and then calls Dispose through the factory.
                        DGResult = Charting.MyServices.DialogFactory.ColorDialog1().ShowDialog()

                        Charting.MyServices.DialogFactory.ColorDialog1().Dispose()

                    Case 19

                        Dim DGResult2 As System.Windows.Forms.DialogResult
                        ' Area 19, the OK button's stop, shows and disposes the second
                        ' DialogFactory color dialog the same way.
                        DGResult2 = Charting.MyServices.DialogFactory.ColorDialog2().ShowDialog()

                        Charting.MyServices.DialogFactory.ColorDialog2().Dispose()
                    Case 21

                        ' In area 21, the Cancel button's, Enter cancels as the button does: the
                        ' main preview takes back the secondary preview's color.
                        OnCancelClick(CancelButton, EventArgs.Empty)

                    Case Else
                        ' In every other area, including the swatch grids, Enter or Space accepts
                        ' the selected color as the OK button does, the focus going to it first, so
                        ' that a number typed in a box is taken.
                        ConfirmButton.Focus()
                        AcceptSelectedColor()

                End Select

                bHandled = True


            ' Every other key is passed on unhandled, including Tab and the arrows when Ctrl or
            ' Alt is held.
            Case Else
                bHandled = False
        End Select

        ' bHandled is set on every path before this return. True marks the key as consumed; False
        ' is returned directly, since MyBase.ProcessCmdKey is not called, and Windows Forms
        ' carries on with its usual processing of the key.
        Return bHandled
    End Function

#End Region

End Class
End Namespace
