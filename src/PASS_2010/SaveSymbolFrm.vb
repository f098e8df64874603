' Lets the user pick one of twenty saved-symbol slots, shown as two rows of ten picture boxes, and
' store the symbol held in _selectedSymbol there. On load the boxes go into a 1-based array. Every
' visual state is painted by drawing a slot's stored symbol and then a frame through
' SetPictureBorderColor. Mouse handlers and the ProcessCmdKey override both move _selectedIndex.
' whichOptKeyorClick records whether keys act on the grid, the OK button or the Cancel button, and
' prevSymbolID remembers the hovered box so repaints keep its hover frame. OK writes a clone of
' the symbol into AppGlobals.ReportSettings.TertiaryFormats at the chosen slot, then closes.
Imports Charting
Imports Controls

Namespace PASS_2010
Public Class SaveSymbolFrm

    Friend _selectedSymbol As Charting2.SymbolStructure 'The symbol to Save
    Friend _savedColorBoxes() As PictureBoxNC 'array containing the pictureboxes of the saved symbols
    Friend _selectedIndex As Integer 'marks which symbol to save
    ''' <summary>
    ''' Values used: 1 means keys act on the slot grid, 2 on OkButton, 3 on CancelActionButton. Tab
    ''' and Shift+Tab cycle it, and a mouse click on a slot sets it back to 1.
    ''' </summary>
    Private whichOptKeyorClick As Integer = 1 'Difference between click and Keyboard
    ''' <summary>
    ''' Set by MouseEnter and reset to -1 by MouseLeave; FocusOnPicture reads it so a keyboard move
    ''' keeps the hover frame on the box under the pointer.
    ''' </summary>
    Private prevSymbolID As Integer = -1 'ID of the previous symbol which the mouse had hovered over

    ''' <summary>
    ''' Stays False until Load has finished once; LoadSaveColorPB checks it so the mouse handlers
    ''' are attached on the first call only.
    ''' </summary>
    Private formLoaded As Boolean
    Private Sub SaveSymbolFrm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ScreenLayoutHelper.ScaleForm(Me)
        Me.BackColor = AppGlobals.GridSettings.BackgroundColor
        ' Must run before the next lines, which index _savedColorBoxes and so need the array
        ' filled.
        LoadSaveColorPB()
        _selectedIndex = 1
        ' The keys start on the grid (whichOptKeyorClick 1), so the focus does too.
        Me.ActiveControl = _savedColorBoxes(_selectedIndex)
        formLoaded = True
    End Sub
    ''' <summary>
    ''' Selects a slot chosen with the mouse. All twenty are first set back to the plain frame, then
    ''' the chosen one gets the thick black frame, since the pointer is over it. The mode returns to
    ''' the grid so later arrow keys move from this slot.
    ''' </summary>
    Private Sub LoadSymbolToSave(ByVal whichsymbol As Integer)
        _selectedIndex = whichsymbol
        whichOptKeyorClick = 1
        For i As Integer = 1 To 20
            SetPictureBorderColor(ResultKind.None, _savedColorBoxes(i), AppGlobals.ReportSettings.TertiaryFormats(i))
        Next
        SetPictureBorderColor(ResultKind.Third, _savedColorBoxes(_selectedIndex), AppGlobals.ReportSettings.TertiaryFormats(_selectedIndex))
        _savedColorBoxes(_selectedIndex).Focus()
    End Sub

    Private Sub ClickOnSaveBoxes_click(ByVal sender As Object, ByVal e As EventArgs)
        ' IndexOf gives -1 for a sender not in the array, and element 0 is Nothing, so only the
        ' twenty slot boxes pass the check.
        Dim i As Integer = Array.IndexOf(_savedColorBoxes, sender)
        If i >= 1 Then
            LoadSymbolToSave(i)
        End If
    End Sub

    Private Sub OkButton_Click(sender As Object, e As EventArgs) Handles OkButton.Click
        ' The slot receives the object returned by AppHelpers.DeepClone, not _selectedSymbol
        ' itself. Whatever the slot held before is replaced without a prompt.
        AppGlobals.ReportSettings.TertiaryFormats(_selectedIndex) = CType(AppHelpers.DeepClone(_selectedSymbol), Charting2.SymbolStructure)
        RenderHelpers.WriteSymbolSection(2)
        Me.Close()
    End Sub
    Private Sub CancelActionButton_Click(sender As Object, e As EventArgs) Handles CancelActionButton.Click
        Me.Close()
    End Sub

    Private Sub LoadSaveColorPB()
        ' ReDim with 20 gives indices 0 to 20; element 0 is left empty so each array index equals
        ' the slot number, SavedColor1 at 1.
        ReDim _savedColorBoxes(20)
        _savedColorBoxes(1) = SavedColor1
        _savedColorBoxes(2) = SavedColor2
        _savedColorBoxes(3) = SavedColor3
        _savedColorBoxes(4) = SavedColor4
        _savedColorBoxes(5) = SavedColor5
        _savedColorBoxes(6) = SavedColor6
        _savedColorBoxes(7) = SavedColor7
        _savedColorBoxes(8) = SavedColor8
        _savedColorBoxes(9) = SavedColor9
        _savedColorBoxes(10) = SavedColor10
        _savedColorBoxes(11) = SavedColor11
        _savedColorBoxes(12) = SavedColor12
        _savedColorBoxes(13) = SavedColor13
        _savedColorBoxes(14) = SavedColor14
        _savedColorBoxes(15) = SavedColor15
        _savedColorBoxes(16) = SavedColor16
        _savedColorBoxes(17) = SavedColor17
        _savedColorBoxes(18) = SavedColor18
        _savedColorBoxes(19) = SavedColor19
        _savedColorBoxes(20) = SavedColor20

        For i As Integer = 1 To 20
            SetPictureBorderColor(ResultKind.None, _savedColorBoxes(i), AppGlobals.ReportSettings.TertiaryFormats(i))
        Next
        ' Slot 1 starts with the selected frame, matching the _selectedIndex of 1 that Load sets
        ' after this call. The preview box then shows the symbol about to be saved, framed
        ' plainly.
        SetPictureBorderColor(ResultKind.Second, _savedColorBoxes(1), AppGlobals.ReportSettings.TertiaryFormats(1))
        SetPictureBorderColor(ResultKind.None, SymbolToSavePictureBox, _selectedSymbol)

        ' A later call only repaints; adding the handlers again would make each event run twice.
        If formLoaded Then
            Exit Sub
        End If
        For i As Integer = 1 To 20
            Dim picnamesaved As PictureBoxNC = _savedColorBoxes(i)
            AddHandler picnamesaved.Click, AddressOf ClickOnSaveBoxes_click
            AddHandler picnamesaved.MouseEnter, AddressOf ClickOnSaveBoxes_MouseEnter
            AddHandler picnamesaved.MouseLeave, AddressOf ClickOnSaveBoxes_MouseLeave
            AddHandler picnamesaved.DoubleClick, AddressOf ClickOnSaveBoxes_doubleClick
            picnamesaved = Nothing
        Next
    End Sub
    ''' <summary>
    ''' Hover frames: the selected box gets a 5-pixel frame, black in grid mode and dark gray when
    ''' focus is on a button. Any other box gets a 3-pixel gray frame.
    ''' </summary>
    Private Sub ClickOnSaveBoxes_MouseEnter(ByVal sender As Object, ByVal e As EventArgs)
        Dim boxnum As Integer = System.Array.IndexOf(_savedColorBoxes, sender) ' the key the mouse entered 

        If boxnum >= 1 Then
            If boxnum = _selectedIndex Then
                If whichOptKeyorClick = 1 Then 'Mouse Click
                    SetPictureBorderColor(ResultKind.Third, _savedColorBoxes(boxnum), AppGlobals.ReportSettings.TertiaryFormats(boxnum))
                Else ' keyboard click is on
                    SetPictureBorderColor(ResultKind.Fifth, _savedColorBoxes(boxnum), AppGlobals.ReportSettings.TertiaryFormats(boxnum))
                End If
            Else
                SetPictureBorderColor(ResultKind.First, _savedColorBoxes(boxnum), AppGlobals.ReportSettings.TertiaryFormats(boxnum))
            End If
            prevSymbolID = boxnum
        End If
    End Sub
    ''' <summary>
    ''' Returns the box to its look without hover. The selected box goes back to 3 pixels, black or
    ''' dark gray by mode, and others to 1-pixel light gray.
    ''' </summary>
    Private Sub ClickOnSaveBoxes_MouseLeave(ByVal sender As Object, ByVal e As EventArgs)
        Dim boxnum As Integer = System.Array.IndexOf(_savedColorBoxes, sender) ' the key the mouse left

        If boxnum >= 1 Then
            If boxnum = _selectedIndex Then
                If whichOptKeyorClick = 1 Then 'Mouse Click
                    SetPictureBorderColor(ResultKind.Second, _savedColorBoxes(boxnum), AppGlobals.ReportSettings.TertiaryFormats(boxnum))
                Else ' keyboard click is on
                    SetPictureBorderColor(ResultKind.Fourth, _savedColorBoxes(boxnum), AppGlobals.ReportSettings.TertiaryFormats(boxnum))
                End If
            Else
                SetPictureBorderColor(ResultKind.None, _savedColorBoxes(boxnum), AppGlobals.ReportSettings.TertiaryFormats(boxnum))
            End If

            prevSymbolID = -1
        End If
    End Sub
    ''' <summary>
    ''' Saves into the box that was double-clicked: the Click event that comes before the
    ''' double-click has already made it the selection, so OK writes to that slot.
    ''' </summary>
    Private Sub ClickOnSaveBoxes_doubleClick(ByVal sender As Object, ByVal e As EventArgs)
        Dim boxnum As Integer = System.Array.IndexOf(_savedColorBoxes, sender)
        If boxnum < 1 Then Exit Sub
        OkButton.PerformClick()
    End Sub
    ''' <summary>
    ''' Handles navigation keys before the focused control sees them. Returning True consumes the
    ''' key; returning False lets normal processing go on, so arrows move the selection only in grid
    ''' mode.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Dim pictureWidth As Integer = _savedColorBoxes(1).Width
        Dim pictureHeight As Integer = _savedColorBoxes(1).Height
        Select Case (keyData)
            ' Tab cycles grid, OK, Cancel, then grid. When focus leaves the grid, the selected
            ' slot gets the dark gray frame so the selection stays visible.
            Case Keys.Tab
                Select Case whichOptKeyorClick
                    Case 1
                        whichOptKeyorClick = 2
                        SetPictureBorderColor(ResultKind.Fourth, _savedColorBoxes(_selectedIndex), AppGlobals.ReportSettings.TertiaryFormats(_selectedIndex))
                        OkButton.Focus()
                    Case 2
                        whichOptKeyorClick = 3
                        SetPictureBorderColor(ResultKind.Fourth, _savedColorBoxes(_selectedIndex), AppGlobals.ReportSettings.TertiaryFormats(_selectedIndex))
                        CancelActionButton.Focus()
                    Case Else
                        whichOptKeyorClick = 1
                        FocusOnPicture()
                End Select
                Return True
            ' Same cycle in reverse: grid, Cancel, OK, then grid.
            Case Keys.Shift Or Keys.Tab
                Select Case whichOptKeyorClick
                    Case 1
                        whichOptKeyorClick = 3
                        SetPictureBorderColor(ResultKind.Fourth, _savedColorBoxes(_selectedIndex), AppGlobals.ReportSettings.TertiaryFormats(_selectedIndex))
                        CancelActionButton.Focus()
                    Case 2
                        whichOptKeyorClick = 1
                        FocusOnPicture()
                    Case Else
                        whichOptKeyorClick = 2
                        SetPictureBorderColor(ResultKind.Fourth, _savedColorBoxes(_selectedIndex), AppGlobals.ReportSettings.TertiaryFormats(_selectedIndex))
                        OkButton.Focus()
                End Select
                Return True
            ' Right moves along a row of ten and wraps within that row: from 10 the index becomes
            ' 11 and is set to 1; from 20 it becomes 21 and is set to 11.
            Case Keys.Right
                Select Case whichOptKeyorClick
                    Case 1
                        _selectedIndex += +1
                        If _selectedIndex = 11 Or _selectedIndex = 21 Then
                            _selectedIndex -= 10
                        End If
                        FocusOnPicture()
                        Return True
                    Case Else
                        Return False
                End Select
            ' Left wraps the same way: 1 gives 0 and is set to 10; 11 gives 10 and is set to 20.
            Case Keys.Left
                Select Case whichOptKeyorClick
                    Case 1
                        _selectedIndex -= +1
                        If _selectedIndex = 0 Or _selectedIndex = 10 Then
                            _selectedIndex += +10
                        End If
                        FocusOnPicture()
                        Return True
                    Case Else
                        Return False
                End Select
            ' Up adds 10 and wraps past 20, so it always lands in the other row: 7 becomes 17, and
            ' 15 becomes 25, set to 5.
            Case Keys.Up
                Select Case whichOptKeyorClick
                    Case 1
                        _selectedIndex += +10
                        If _selectedIndex > 20 Then
                            _selectedIndex -= 20
                        End If
                        FocusOnPicture()
                        Return True
                    Case Else
                        Return False
                End Select
            ' Down subtracts 10 and wraps below 1: 15 becomes 5, and 3 becomes -7, set to 13.
            Case Keys.Down
                Select Case whichOptKeyorClick
                    Case 1
                        _selectedIndex -= +10
                        If _selectedIndex < 1 Then
                            _selectedIndex += +20
                        End If
                        FocusOnPicture()
                        Return True
                    Case Else
                        Return False
                End Select
            ' On the grid or on OK this saves through the OK handler. On Cancel it closes without
            ' saving.
            Case Keys.Enter, Keys.Space
                Select Case whichOptKeyorClick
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
    Private Sub SaveSymbolFrm_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        Dim temp As String = ""
        LabelFormatter.ApplyLabelTemplate(temp, 0)
    End Sub

    ''' <summary>
    ''' Repaints all twenty boxes from _selectedIndex and prevSymbolID, then focuses the selected
    ''' box. There are four cases: selected and hovered gets 5 pixels, black or dark gray by mode.
    ''' Selected only gets 3-pixel black, hovered only gets 3-pixel gray, and neither gets 1-pixel
    ''' light gray.
    ''' </summary>
    Private Sub FocusOnPicture()
        For i As Integer = 1 To 20
            If i = _selectedIndex Then
                If i = prevSymbolID Then ' the selected picture is also hovered over
                    If whichOptKeyorClick = 1 Then
                        SetPictureBorderColor(ResultKind.Third, _savedColorBoxes(i), AppGlobals.ReportSettings.TertiaryFormats(i))
                    Else
                        SetPictureBorderColor(ResultKind.Fifth, _savedColorBoxes(i), AppGlobals.ReportSettings.TertiaryFormats(i))
                    End If
                Else
                    SetPictureBorderColor(ResultKind.Second, _savedColorBoxes(i), AppGlobals.ReportSettings.TertiaryFormats(i))
                End If
            Else
                If i = prevSymbolID Then ' equal to hover over
                    SetPictureBorderColor(ResultKind.First, _savedColorBoxes(i), AppGlobals.ReportSettings.TertiaryFormats(i))
                Else
                    SetPictureBorderColor(ResultKind.None, _savedColorBoxes(i), AppGlobals.ReportSettings.TertiaryFormats(i))
                End If
            End If
        Next
        _savedColorBoxes(_selectedIndex).Focus()
    End Sub
    ''' <summary>
    ''' Passes the stored symbol and the box's image to AxisTextDrawing.DrawSymbolByShape before the
    ''' frame, so the frame is drawn over the symbol. States map to colour and width: None light
    ''' gray 1, First gray 3, Second black 3, Third black 5, Fourth dark gray 3, Fifth dark gray 5.
    ''' </summary>
    Private Sub SetPictureBorderColor(ByVal state As ResultKind, ByRef savePic As PictureBox, ByVal sym As Charting2.SymbolStructure)
        AxisTextDrawing.DrawSymbolByShape(0, sym, savePic.Image)
        Select Case state
            Case ResultKind.None
                SetBorderColor(Color.LightGray, 1, savePic)
            Case ResultKind.Second
                SetBorderColor(Color.Black, 3, savePic)
            Case ResultKind.First
                SetBorderColor(Color.Gray, 3, savePic)
            Case ResultKind.Third
                SetBorderColor(Color.Black, 5, savePic)
            Case ResultKind.Fourth
                SetBorderColor(Color.DarkGray, 3, savePic)
            Case ResultKind.Fifth
                SetBorderColor(Color.DarkGray, 5, savePic)
        End Select
    End Sub
    ''' <summary>
    ''' Draws into the Bitmap held by the box's Image, so Image must be set and be a Bitmap. The
    ''' rectangle runs from 0,0 to the box's Width and Height minus one, which puts a 1-pixel frame
    ''' on the last visible column and row.
    ''' </summary>
    Private Sub SetBorderColor(ByVal Col As Color, ByVal penWidth As Integer, ByRef saveSymbolPic As PictureBox)
        Dim mybitmap As Bitmap = CType(saveSymbolPic.Image, Bitmap)
        Using g As Graphics = Graphics.FromImage(mybitmap)
            Using p As New Pen(Col, penWidth)
                g.DrawRectangle(p, 0, 0, saveSymbolPic.Width - 1, saveSymbolPic.Height - 1)
            End Using
        End Using
    End Sub

End Class
End Namespace
