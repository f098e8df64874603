' Lets the user pick one of twenty line-format slots to overwrite with the format held in
' _lineFormat. Load puts the twenty picture boxes into a 1-based array. It draws each slot's
' current format from AppGlobals.ColumnSettings.TertiaryFormats and draws _lineFormat in
' ColortoSavePB. Mouse handlers, arrow keys and Tab all update the shared _selectedIndex,
' CtlRowColno and lastcntl, and FillBox redraws a box in one of six styles chosen from those
' three. OK writes a deep copy of _lineFormat into the selected slot, calls
' WriteLineFormatSection(2) and closes.
Imports Charting

Namespace PASS_2010
Public Class SaveLineFrm
    ''' <summary>
    ''' Must be set before the form loads, since Load draws it into ColortoSavePB and OK copies it
    ''' into the chosen slot.
    ''' </summary>
    Friend _lineFormat As Charting2.LineFormatStructure
    ''' <summary>
    ''' Indexed 1 to 20 to match PicBox1 to PicBox20, and element 0 stays Nothing.
    ''' </summary>
    Friend _pictureBoxes() As Global.Controls.PictureBoxNC
    ''' <summary>
    ''' Slot that OK will overwrite, from 1 to 20. The arrow keys keep it inside the two rows 1-10
    ''' and 11-20.
    ''' </summary>
    Friend _selectedIndex As Integer

    ''' <summary>
    ''' Index of the box under the mouse, or -1 when the pointer is over none. LoadCrtlsBack reads
    ''' it to keep the hover style while redrawing.
    ''' </summary>
    Dim lastcntl As Integer = -1
    ''' <summary>
    ''' Which part has keyboard focus: 1 the grid, 2 OK, 3 Cancel. Arrow keys move the selection
    ''' only while it is 1, and the selected box takes a dark gray style while it is not.
    ''' </summary>
    Dim CtlRowColno As Integer = 1
    ''' <summary>
    ''' False until Load finishes, so LoadDialogControls attaches the mouse handlers on its first
    ''' run only and never twice.
    ''' </summary>
    Dim loadingcontrols As Boolean

    Private Sub SaveLineFrm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ScreenLayoutHelper.ScaleForm(Me)
        Me.BackColor = AppGlobals.GridSettings.BackgroundColor

        LoadDialogControls()

        ' LoadDialogControls has already drawn box 1 in the selected style, so the starting index
        ' must stay 1 to match it.
        _selectedIndex = 1
        ' The keys start on the grid (CtlRowColno 1), so the focus does too.
        Me.ActiveControl = _pictureBoxes(_selectedIndex)

        loadingcontrols = True
    End Sub

    Private Sub LoadDialogControls()
        ' An upper bound of 20 gives elements 0 to 20, so box numbers index the array directly.
        ReDim _pictureBoxes(20)

        _pictureBoxes(1) = PicBox1
        _pictureBoxes(2) = PicBox2
        _pictureBoxes(3) = PicBox3
        _pictureBoxes(4) = PicBox4
        _pictureBoxes(5) = PicBox5
        _pictureBoxes(6) = PicBox6
        _pictureBoxes(7) = PicBox7
        _pictureBoxes(8) = PicBox8
        _pictureBoxes(9) = PicBox9
        _pictureBoxes(10) = PicBox10
        _pictureBoxes(11) = PicBox11
        _pictureBoxes(12) = PicBox12
        _pictureBoxes(13) = PicBox13
        _pictureBoxes(14) = PicBox14
        _pictureBoxes(15) = PicBox15
        _pictureBoxes(16) = PicBox16
        _pictureBoxes(17) = PicBox17
        _pictureBoxes(18) = PicBox18
        _pictureBoxes(19) = PicBox19
        _pictureBoxes(20) = PicBox20

        ' Every slot is first drawn unselected, then box 1 is redrawn as selected.
        For i As Integer = 1 To 20
            FillBox(ResultKind.None, _pictureBoxes(i), AppGlobals.ColumnSettings.TertiaryFormats(i))
        Next
        FillBox(ResultKind.Second, _pictureBoxes(1), AppGlobals.ColumnSettings.TertiaryFormats(1))

        FillBox(ResultKind.None, ColortoSavePB, _lineFormat)

        If Not loadingcontrols Then
            For c As Integer = 1 To 20
                AddHandler _pictureBoxes(c).Click, AddressOf LColorClick
                AddHandler _pictureBoxes(c).MouseEnter, AddressOf ColorEnter
                AddHandler _pictureBoxes(c).MouseLeave, AddressOf ColorExit
                AddHandler _pictureBoxes(c).DoubleClick, AddressOf ColorDoubleClick
            Next
        End If
    End Sub

    Private Sub ColorEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        ' IndexOf returns -1 for a sender that is not in the array, and the i >= 1 test skips it.
        Dim i As Integer = Array.IndexOf(_pictureBoxes, sender)

        If i >= 1 Then
            ' The selected box gets Third while the grid has focus and Fifth otherwise. Any other
            ' box gets First.
            If i = _selectedIndex Then
                If CtlRowColno = 1 Then
                    FillBox(ResultKind.Third, _pictureBoxes(i), AppGlobals.ColumnSettings.TertiaryFormats(i))
                Else
                    FillBox(ResultKind.Fifth, _pictureBoxes(i), AppGlobals.ColumnSettings.TertiaryFormats(i))
                End If
            Else
                FillBox(ResultKind.First, _pictureBoxes(i), AppGlobals.ColumnSettings.TertiaryFormats(i))
            End If
            lastcntl = i
        End If
    End Sub

    Private Sub ColorExit(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Undoes ColorEnter: the selected box returns to Second, or to Fourth when a button has
        ' focus, and other boxes return to None. Clearing lastcntl stops LoadCrtlsBack from
        ' drawing a hover.
        Dim i As Integer = Array.IndexOf(_pictureBoxes, sender)
        If i >= 1 Then
            If i = _selectedIndex Then
                If CtlRowColno = 1 Then
                    FillBox(ResultKind.Second, _pictureBoxes(i), AppGlobals.ColumnSettings.TertiaryFormats(i))
                Else
                    FillBox(ResultKind.Fourth, _pictureBoxes(i), AppGlobals.ColumnSettings.TertiaryFormats(i))
                End If
            Else
                FillBox(ResultKind.None, _pictureBoxes(i), AppGlobals.ColumnSettings.TertiaryFormats(i))
            End If
            lastcntl = -1
        End If
    End Sub

    Private Sub LColorClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim i As Integer = Array.IndexOf(_pictureBoxes, sender)
        If i >= 1 Then
            CtlSelected(i)
        End If
    End Sub

    Private Sub ColorDoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim i As Integer = Array.IndexOf(_pictureBoxes, sender)
        If i >= 1 Then
            ' Saves at once. The first click of the pair has already selected the box through
            ' LColorClick.
            OKBtn.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' A click brings keyboard focus back to the grid, so CtlRowColno resets to 1. The clicked box
    ''' gets Third because the pointer is on it.
    ''' </summary>
    Private Sub CtlSelected(ByVal ctlno As Integer)
        _selectedIndex = ctlno

        CtlRowColno = 1
        For i As Integer = 1 To 20
            FillBox(ResultKind.None, _pictureBoxes(i), AppGlobals.ColumnSettings.TertiaryFormats(i))
        Next
        FillBox(ResultKind.Third, _pictureBoxes(_selectedIndex), AppGlobals.ColumnSettings.TertiaryFormats(_selectedIndex))

        _pictureBoxes(_selectedIndex).Focus()

    End Sub

    Private Sub CancelBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelBtn.Click
        Me.Close()
    End Sub

    Private Sub OKBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKBtn.Click

        ' The slot receives a deep clone instead of _lineFormat itself. Section 2 is then written
        ' before the form closes.
        AppGlobals.ColumnSettings.TertiaryFormats(_selectedIndex) = CType(AppHelpers.DeepClone(_lineFormat), Charting2.LineFormatStructure)

        RenderHelpers.WriteLineFormatSection(2)

        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs before the focused control sees the key. Returning True consumes the key, and False
    ''' leaves it to normal processing.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey( _
        ByRef msg As System.Windows.Forms.Message, _
        ByVal keyData As System.Windows.Forms.Keys) As Boolean

        Dim L1, M1 As Integer
        L1 = _pictureBoxes(1).Width
        M1 = _pictureBoxes(1).Height
        Select Case keyData
            ' Tab cycles grid, OK, Cancel, grid. Leaving the grid redraws the selected box as
            ' Fourth, and coming back calls LoadCrtlsBack to redraw and refocus it.
            Case Keys.Tab
                Select Case CtlRowColno
                    Case 1
                        CtlRowColno = 2
                        FillBox(ResultKind.Fourth, _pictureBoxes(_selectedIndex), AppGlobals.ColumnSettings.TertiaryFormats(_selectedIndex))
                        OKBtn.Focus()
                    Case 2
                        CtlRowColno = 3
                        FillBox(ResultKind.Fourth, _pictureBoxes(_selectedIndex), AppGlobals.ColumnSettings.TertiaryFormats(_selectedIndex))
                        CancelBtn.Focus()
                    Case Else
                        CtlRowColno = 1
                        LoadCrtlsBack()
                End Select
                Return True

            ' Shift+Tab walks the same cycle backwards: grid, Cancel, OK, grid.
            Case Keys.Tab Or Keys.Shift
                Select Case CtlRowColno
                    Case 1
                        CtlRowColno = 3
                        FillBox(ResultKind.Fourth, _pictureBoxes(_selectedIndex), AppGlobals.ColumnSettings.TertiaryFormats(_selectedIndex))
                        CancelBtn.Focus()
                    Case 2
                        CtlRowColno = 1
                        LoadCrtlsBack()
                    Case Else
                        CtlRowColno = 2
                        FillBox(ResultKind.Fourth, _pictureBoxes(_selectedIndex), AppGlobals.ColumnSettings.TertiaryFormats(_selectedIndex))
                        OKBtn.Focus()
                End Select
                Return True
            Case Keys.Right
                Select Case CtlRowColno
                    Case 1
                        _selectedIndex += 1
                        ' Wraps inside a row: 10 + 1 = 11 goes back to 1, and 20 + 1 = 21 goes to
                        ' 11.
                        If _selectedIndex = 11 Or _selectedIndex = 21 Then
                            _selectedIndex = _selectedIndex - 10
                        End If
                        LoadCrtlsBack()
                        Return True
                    Case Else
                        ' On OK or Cancel the arrow keys are not consumed.
                        Return False
                End Select
            Case Keys.Left
                Select Case CtlRowColno
                    Case 1
                        _selectedIndex -= 1
                        ' Wraps the same way: 1 - 1 = 0 becomes 10, and 11 - 1 = 10 becomes 20.
                        If _selectedIndex = 0 Or _selectedIndex = 10 Then
                            _selectedIndex = _selectedIndex + 10
                        End If
                        LoadCrtlsBack()
                        Return True
                    Case Else
                        Return False
                End Select
            Case Keys.Up
                Select Case CtlRowColno
                    Case 1
                        _selectedIndex += 10
                        ' With only two rows, Up always moves to the other row: from 5 it gives
                        ' 15, and from 15 it gives 25, then 5.
                        If _selectedIndex > 20 Then
                            _selectedIndex = _selectedIndex - 20
                        End If
                        LoadCrtlsBack()
                        Return True
                    Case Else
                        Return False
                End Select
            Case Keys.Down
                Select Case CtlRowColno
                    Case 1
                        _selectedIndex -= 10
                        ' From 15, Down gives 5. From 5 it gives -5, then 15.
                        If _selectedIndex < 1 Then
                            _selectedIndex = _selectedIndex + 20
                        End If
                        LoadCrtlsBack()
                        Return True
                    Case Else
                        Return False
                End Select
            ' Enter or Space saves while the grid or OK has focus, and only closes while Cancel
            ' has focus.
            Case Keys.Enter, Keys.Space
                Select Case CtlRowColno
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

    Private Sub SaveLineFrm_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.HelpButtonClicked
        Dim strHelpID As String = ""
        Call LabelFormatter.ApplyLabelTemplate(strHelpID, 0)
    End Sub

    ''' <summary>
    ''' Redraws all twenty boxes from _selectedIndex, lastcntl and CtlRowColno, then focuses the
    ''' selected box. The selected box shows Second unless the pointer is also on it.
    ''' </summary>
    Private Sub LoadCrtlsBack()
        For i As Integer = 1 To 20
            If i = _selectedIndex Then
                If i = lastcntl Then
                    If CtlRowColno = 1 Then
                        FillBox(ResultKind.Third, _pictureBoxes(i), AppGlobals.ColumnSettings.TertiaryFormats(i))
                    Else
                        FillBox(ResultKind.Fifth, _pictureBoxes(i), AppGlobals.ColumnSettings.TertiaryFormats(i))
                    End If
                Else
                    FillBox(ResultKind.Second, _pictureBoxes(i), AppGlobals.ColumnSettings.TertiaryFormats(i))
                End If
            Else
                If i = lastcntl Then
                    FillBox(ResultKind.First, _pictureBoxes(i), AppGlobals.ColumnSettings.TertiaryFormats(i))
                Else
                    FillBox(ResultKind.None, _pictureBoxes(i), AppGlobals.ColumnSettings.TertiaryFormats(i))
                End If
            End If
        Next

        _pictureBoxes(_selectedIndex).Focus()
    End Sub

    ''' <summary>
    ''' Renders the slot's format into pic.Image with a color and a number set by mode: None light
    ''' gray 1, First dark gray 2, Second black 3, Third black 4, Fourth dark gray 3, Fifth dark
    ''' gray 4. Black appears only on the selected box while the grid has focus.
    ''' </summary>
    Private Sub FillBox(ByVal mode As ResultKind, ByRef pic As PictureBox, ByVal lineFmt As Charting2.LineFormatStructure)
        Select Case mode
            Case ResultKind.None
                PlotHelpers.RenderArrowImage(pic.Height, pic.Width, 1, Color.LightGray, 1, lineFmt, pic.Image)
            Case ResultKind.Second
                PlotHelpers.RenderArrowImage(pic.Height, pic.Width, 1, Color.Black, 3, lineFmt, pic.Image)
            Case ResultKind.First
                PlotHelpers.RenderArrowImage(pic.Height, pic.Width, 1, Color.DarkGray, 2, lineFmt, pic.Image)
            Case ResultKind.Third
                PlotHelpers.RenderArrowImage(pic.Height, pic.Width, 1, Color.Black, 4, lineFmt, pic.Image)
            Case ResultKind.Fourth
                PlotHelpers.RenderArrowImage(pic.Height, pic.Width, 1, Color.DarkGray, 3, lineFmt, pic.Image)
            Case ResultKind.Fifth
                PlotHelpers.RenderArrowImage(pic.Height, pic.Width, 1, Color.DarkGray, 4, lineFmt, pic.Image)
        End Select
    End Sub

End Class
End Namespace
