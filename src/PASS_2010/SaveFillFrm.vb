Imports Charting
Imports Charting.Charting2
Imports Controls

Namespace PASS_2010
Public Class SaveFillFrm

   Friend _fillData As FillStructure                              'Structure to hold both the Fill and the Fill Color values

   Friend _pictureBoxes As PictureBoxNC()
   Friend _selectedIndex As Integer                 'Determines what color square in Array to start filling with color being saved (Place use, place to store)


   Dim LTD_SC As Integer = 1                          'Where the keyboard is: 1 = color grid, 2 = OK, 3 = Cancel
   Dim TempInt1 As Integer = -1                       'Color square under the mouse (-1 = none)
   'Set once the squares have their handlers
   Dim LTDirection As Boolean

   Private Sub SaveFillFrm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
      ScreenLayoutHelper.ScaleForm(Me)

      Me.BackColor = AppGlobals.GridSettings.BackgroundColor
      SaveColor()                                        'Array with Pic boes
      _selectedIndex = 1
      ' The keys start on the grid (LTD_SC 1), so the focus does too.
      Me.ActiveControl = _pictureBoxes(_selectedIndex)

      ' Must stay after SaveColor, or the squares would get no mouse handlers.
      LTDirection = True
   End Sub

   Private Sub SaveColor()
      ' Slots 1 to 20 match SavedColor1 to SavedColor20 and the saved color indexes. Slot 0 stays
      ' Nothing, so no sender ever matches it.
      _pictureBoxes = New PictureBoxNC(20) {}
      _pictureBoxes(1) = SavedColor1
      _pictureBoxes(2) = SavedColor2
      _pictureBoxes(3) = SavedColor3
      _pictureBoxes(4) = SavedColor4
      _pictureBoxes(5) = SavedColor5
      _pictureBoxes(6) = SavedColor6
      _pictureBoxes(7) = SavedColor7
      _pictureBoxes(8) = SavedColor8
      _pictureBoxes(9) = SavedColor9
      _pictureBoxes(10) = SavedColor10
      _pictureBoxes(11) = SavedColor11
      _pictureBoxes(12) = SavedColor12
      _pictureBoxes(13) = SavedColor13
      _pictureBoxes(14) = SavedColor14
      _pictureBoxes(15) = SavedColor15
      _pictureBoxes(16) = SavedColor16
      _pictureBoxes(17) = SavedColor17
      _pictureBoxes(18) = SavedColor18
      _pictureBoxes(19) = SavedColor19
      _pictureBoxes(20) = SavedColor20

      'Code that allows user to save a fill pattern-----------------------------------------------
      For I As Integer = 1 To 20
         Call DisplayColor(ResultKind.None, _pictureBoxes(I), AppGlobals.ChartSettings.ExtraFills(I))
      Next
      ' Square 1 starts as the chosen one, matching _selectedIndex = 1 set in Load.
      Call DisplayColor(ResultKind.First, _pictureBoxes(1), AppGlobals.ChartSettings.ExtraFills(1))
      ' _fillData must be set before the form loads; it is shown here and stored on OK.
      Call DisplayColor(ResultKind.None, ColortoSavePB, _fillData)

      ' Only the first call wires the squares. Load runs SaveColor while LTDirection is still
      ' False and sets it True afterwards, so a later call redraws the squares without adding a
      ' second set of handlers.
      If Not LTDirection Then
         For I As Integer = 1 To 20               'PictureBox loop for mouse click and mouse out function
            AddHandler _pictureBoxes(I).Click, AddressOf Pic_MouseClick
            AddHandler _pictureBoxes(I).MouseEnter, AddressOf Pic_MouseOver
            AddHandler _pictureBoxes(I).MouseLeave, AddressOf Pic_MouseOut
            AddHandler _pictureBoxes(I).DoubleClick, AddressOf Pic_DClick
         Next
      End If

   End Sub
   Private Sub Pic_MouseOver(ByVal sender As Object, ByVal e As System.EventArgs)
      Dim IndexofPic As Integer = Array.IndexOf(_pictureBoxes, sender) 'Var pic sender

      ' IndexOf gives -1 for a control not in the array, and 0 can't come back because slot 0 is
      ' Nothing.
      If IndexofPic < 1 Then Exit Sub
      If IndexofPic = _selectedIndex Then
         If LTD_SC = 1 Then
            Call DisplayColor(ResultKind.Third, _pictureBoxes(IndexofPic), AppGlobals.ChartSettings.ExtraFills(IndexofPic))
         Else
            Call DisplayColor(ResultKind.Fifth, _pictureBoxes(IndexofPic), AppGlobals.ChartSettings.ExtraFills(IndexofPic))
         End If
      Else
         Call DisplayColor(ResultKind.Second, _pictureBoxes(IndexofPic), AppGlobals.ChartSettings.ExtraFills(IndexofPic))
      End If

      ' Remembered so TabFocus can keep the hover border when the keyboard moves the selection.
      TempInt1 = IndexofPic
   End Sub
   Private Sub Pic_MouseOut(ByVal sender As Object, ByVal e As System.EventArgs)
      Dim IndexofPic As Integer = Array.IndexOf(_pictureBoxes, sender) 'Var pic sender

      If IndexofPic < 1 Then Exit Sub
      If IndexofPic = _selectedIndex Then
         If LTD_SC = 1 Then
            Call DisplayColor(ResultKind.First, _pictureBoxes(IndexofPic), AppGlobals.ChartSettings.ExtraFills(IndexofPic))
         Else
            Call DisplayColor(ResultKind.Fourth, _pictureBoxes(IndexofPic), AppGlobals.ChartSettings.ExtraFills(IndexofPic))
         End If
      Else
         Call DisplayColor(ResultKind.None, _pictureBoxes(IndexofPic), AppGlobals.ChartSettings.ExtraFills(IndexofPic))
      End If
      TempInt1 = -1
   End Sub

   Private Sub Pic_MouseClick(ByVal sender As Object, ByVal e As System.EventArgs)
      Dim IndexofPic As Integer = Array.IndexOf(_pictureBoxes, sender) 'Var pic sender

      If IndexofPic < 1 Then Exit Sub
      Call SetColors(IndexofPic)

   End Sub
   Private Sub Pic_DClick(ByVal sender As Object, ByVal e As System.EventArgs)
      Dim IndexofPic As Integer = Array.IndexOf(_pictureBoxes, sender) 'Var pic sender

      If IndexofPic < 1 Then Exit Sub
      ' Click fires on the first press of a double click, so Pic_MouseClick has already selected
      ' this square before OK saves it.
      OKBtn.PerformClick()

   End Sub

   Private Sub SetColors(ByVal Saved As Integer)

      _selectedIndex = Saved 'Set which color to save
      ' A mouse click brings the keyboard back to the grid even if it was on OK or Cancel.
      LTD_SC = 1

      For I As Integer = 1 To 20

         Call DisplayColor(ResultKind.None, _pictureBoxes(I), AppGlobals.ChartSettings.ExtraFills(I))
      Next

      Call DisplayColor(ResultKind.Third, _pictureBoxes(_selectedIndex), AppGlobals.ChartSettings.ExtraFills(_selectedIndex))

      _pictureBoxes(_selectedIndex).Focus()         'Set color to save Focus
   End Sub
   Private Sub CancelBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelBtn.Click
      Me.Close()
   End Sub
   Private Sub OKBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKBtn.Click

      ' The fill goes into slot _selectedIndex (1 to 20), replacing what was there.
      AppGlobals.ChartSettings.ExtraFills(_selectedIndex) = CType(AppHelpers.DeepClone(_fillData), FillStructure)     'Saves a copy of the struc in the Array (At the aproperiate location) for later recall
      RenderHelpers.WriteFillSection(2)

      Me.Close()

   End Sub

   ''' <summary>
   ''' Arrow, Tab and Enter keys are handled here because dialog navigation would take them before a
   ''' KeyDown handler sees them. Returning True eats the key, and False passes it on, so arrows on
   ''' OK or Cancel keep their normal behavior.
   ''' </summary>
   Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
      Dim PicBoxHeight As Integer = _pictureBoxes(1).Width
      Dim PicBoxWidth As Integer = _pictureBoxes(1).Height

      Select Case keyData           'Handel arrow keys and enter and space
         Case Keys.Tab              'Tab will tab the mouse over between the color garids and the job objects (Ok and Cancel)
            Select Case LTD_SC
               Case 1               'If the mouse is on the color garids, change to jobs
                  LTD_SC = 2

                  ' Fourth keeps the chosen square marked while the keyboard sits on the buttons.
                  Call DisplayColor(ResultKind.Fourth, _pictureBoxes(_selectedIndex), AppGlobals.ChartSettings.ExtraFills(_selectedIndex))
                  OKBtn.Focus()
               Case 2               'On OK, move to Cancel
                  LTD_SC = 3

                  Call DisplayColor(ResultKind.Fourth, _pictureBoxes(_selectedIndex), AppGlobals.ChartSettings.ExtraFills(_selectedIndex))
                  CancelBtn.Focus()
               Case Else            'Place the mouse on the last color saved on the Color Garids   
                  LTD_SC = 1
                  TabFocus()

            End Select
            Return True
         ' keyData carries the modifier bits, so plain Tab never matches this case and Shift+Tab
         ' never matches the one above.
         Case Keys.Shift Or Keys.Tab   'Shift+Tab goes the other way
            Select Case LTD_SC
               Case 1               'From the color garids to Cancel
                  LTD_SC = 3

                  Call DisplayColor(ResultKind.Fourth, _pictureBoxes(_selectedIndex), AppGlobals.ChartSettings.ExtraFills(_selectedIndex))
                  CancelBtn.Focus()
               Case 2               'From OK back to the color garids
                  LTD_SC = 1
                  TabFocus()
               Case Else            'From Cancel to OK
                  LTD_SC = 2

                  Call DisplayColor(ResultKind.Fourth, _pictureBoxes(_selectedIndex), AppGlobals.ChartSettings.ExtraFills(_selectedIndex))
                  OKBtn.Focus()
            End Select
            Return True
         Case Keys.Up               'Up Arrow
            Select Case LTD_SC
               Case 1                                 'The color grid
                  ' The grid is two rows of ten (1-10 above 11-20), so up and down both just swap
                  ' rows: 3 goes to 13, and 13 goes to 23, which wraps to 3.
                  _selectedIndex = _selectedIndex + 10      'Each loop increases +10
                  If _selectedIndex > 20 Then _selectedIndex = _selectedIndex - 20
                  Call TabFocus()                    'give the display focus
               Case Else : Return False
            End Select
            Return True
         Case Keys.Down             'Down Arrow
            Select Case LTD_SC
               Case 1                                 'The color grid
                  ' 13 goes to 3, and 3 goes to -7, which wraps to 13.
                  _selectedIndex = _selectedIndex - 10      'Each loop decreses -10
                  If _selectedIndex < 1 Then _selectedIndex = _selectedIndex + 20
                  Call TabFocus()                    'give the display focus
               Case Else : Return False
            End Select
            Return True
         Case Keys.Right            'Right Arrow
            Select Case LTD_SC
               Case 1
                  _selectedIndex = _selectedIndex + 1       'increase the color position by increasing it +1
                  ' Wraps within the row: 10 goes to 1, 20 goes to 11.
                  If _selectedIndex = 11 Or _selectedIndex = 21 Then _selectedIndex = _selectedIndex - 10
                  Call TabFocus()                    'give the display focus
               Case Else : Return False
            End Select
            Return True
         Case Keys.Left             'Left Arrow
            Select Case LTD_SC
               Case 1
                  _selectedIndex = _selectedIndex - 1       'decrease the color position by decreasing it -1
                  ' Wraps within the row: 1 goes to 10, 11 goes to 20.
                  If _selectedIndex = 0 Or _selectedIndex = 10 Then _selectedIndex = _selectedIndex + 10
                  Call TabFocus()                    'give the display focus
               Case Else : Return False
            End Select
            Return True
         ' On the grid or OK this saves; on Cancel it closes without saving.
         Case Keys.Enter, Keys.Space
            Select Case LTD_SC                                  'Enter on the color garids or OK saves the color
               Case 1, 2
                  OKBtn.PerformClick()
               Case Else
                  Me.Close()                                    'Enter was pressed on Cancel, leave the form
            End Select
            Return True
         Case Else
            Return False
      End Select

   End Function

   Private Sub SaveFillFrm_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
      LabelFormatter.ApplyLabelTemplate("", 0)
   End Sub
   Private Sub TabFocus()

      ' Each square's border depends on the selection, on hover (TempInt1) and on where the
      ' keyboard is (LTD_SC).
      For I As Integer = 1 To 20                                                        'Remove focus from all Color garid boxes, activate the right box
         If I = _selectedIndex Then
            If I = TempInt1 Then
               If LTD_SC = 1 Then
                  Call DisplayColor(ResultKind.Third, _pictureBoxes(I), AppGlobals.ChartSettings.ExtraFills(I))
               Else
                  Call DisplayColor(ResultKind.Fifth, _pictureBoxes(I), AppGlobals.ChartSettings.ExtraFills(I))
               End If
            Else
               Call DisplayColor(ResultKind.First, _pictureBoxes(I), AppGlobals.ChartSettings.ExtraFills(I))
            End If
         Else
            If I = TempInt1 Then
               Call DisplayColor(ResultKind.Second, _pictureBoxes(I), AppGlobals.ChartSettings.ExtraFills(I))
            Else
               Call DisplayColor(ResultKind.None, _pictureBoxes(I), AppGlobals.ChartSettings.ExtraFills(I))
            End If
         End If

      Next
      _pictureBoxes(_selectedIndex).Focus()                                              'Give focus to the right color gard  :)
   End Sub

   'SUB that draws a fill into a color square, with the border that belongs to the square's state
   Private Sub DisplayColor(ByVal Clss As ResultKind, ByRef PB As PictureBox, ByVal GetColor As FillStructure)

      ' Border per state: None is plain, First is the chosen square with the grid active, Second
      ' is hovered only, Third is chosen and hovered, Fourth is chosen while OK or Cancel has the
      ' keyboard, Fifth is chosen and hovered while OK or Cancel has the keyboard.
      Select Case Clss
         Case ResultKind.None : Call PlotHelpers.RenderGradientPreview(1, Color.LightGray, 1, PB, GetColor, 0)
         Case ResultKind.Second : Call PlotHelpers.RenderGradientPreview(1, Color.Black, 3, PB, GetColor, 0)
         Case ResultKind.First : Call PlotHelpers.RenderGradientPreview(1, Color.DarkGray, 2, PB, GetColor, 0)
         Case ResultKind.Third : Call PlotHelpers.RenderGradientPreview(1, Color.Black, 4, PB, GetColor, 0)
         Case ResultKind.Fourth : Call PlotHelpers.RenderGradientPreview(1, Color.DarkGray, 3, PB, GetColor, 0)
         Case ResultKind.Fifth : Call PlotHelpers.RenderGradientPreview(1, Color.DarkGray, 4, PB, GetColor, 0)
      End Select

   End Sub
End Class
End Namespace
