' Handles clicks on the histogram form's split buttons, menus and checkboxes by updating the
' matching fill, line or symbol setting on _histogram, usually followed by StartBackgroundWork.
' Before opening an edit dialog, the edit handlers store a code in _intField3, and the symbol
' editor also stores the symbol number in _intField12. UpdateAxisControls builds four flags from
' the axis settings and uses them to enable or disable four buttons. LoadPictureBox reloads the
' rendered chart image from the chart file. PopulateLinesList refills the lines checklist and
' raises _boolField5 while it sets the selection.
Imports System.IO
Imports Charting
Imports Controls

Namespace PASS_2010
Partial Public NotInheritable Class HistogramFrm
    Inherits Form

    Private Sub OnSeriesSelected(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Button As SplitButton
        Dim Index As Integer
        Dim Name As String

        Button = CType(sender, SplitButton)
        ' SelectedIndex is zero-based, so adding 1 gives a one-based style number: the first
        ' drop-down entry yields 1.
        Index = Button.SelectedIndex + 1
        Name = Button.Name
        ' The sender is matched by its Name; a button not listed here changes nothing but still
        ' starts the background work below.
        Select Case Name
            Case SplitButton32.Name
                PlotHelpers.SetSplitButtonFill(1, Index, SplitButton32, _histogram.DTraceLine.Fill)
            Case SplitButton111.Name
                PlotHelpers.SetSplitButtonFill(1, Index, SplitButton111, _histogram.FreqPoly.Fill)
            Case SplitButton5.Name
                PlotHelpers.SetSplitButtonFill(1, Index, SplitButton5, _histogram.Normal.Fill)
            Case SplitButton13.Name
                PlotHelpers.SetSplitButtonFill(1, Index, SplitButton13, _histogram.PD.BackgroundFill)
            Case SplitButtonSlot1.Name
                PlotHelpers.SetSplitButtonFill(1, Index, SplitButtonSlot1, _histogram.PD.InteriorFill)
            Case GetSplitButton42().Name
                PlotHelpers.SetSplitButtonFill(1, Index, GetSplitButton42(), _histogram.Legend.Fill)
            Case SplitButton2.Name
                PlotHelpers.SetSplitButtonFill(1, Index, SplitButton2, _histogram.HP.Histo.Fill)
            Case SplitButton1.Name
                ' Unlike the other cases, this one sets the histogram bar line style rather than a
                ' fill.
                PlotHelpers.DrawLineStyleButton(Index, SplitButton1, _histogram.HP.Histo.Line)
        End Select

        StartBackgroundWork()
    End Sub

    Private Sub OnSeriesFillButtonClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Button As SplitButton
        Dim Name As String

        Button = CType(sender, SplitButton)
        Name = Button.Name

        ' Each case stores a distinct code in _intField3 before EditFill runs, and every case
        ' passes _digitLimit through unchanged.
        Select Case Name
            Case SplitButton13.Name
                _intField3 = 44
                PlotHelpers.EditFill(SplitButton13, _histogram.PD.BackgroundFill, _digitLimit)
            Case SplitButtonSlot1.Name
                _intField3 = 45
                PlotHelpers.EditFill(SplitButtonSlot1, _histogram.PD.InteriorFill, _digitLimit)
            Case GetSplitButton42().Name
                _intField3 = 43
                PlotHelpers.EditFill(GetSplitButton42(), _histogram.Legend.Fill, _digitLimit)
            Case SplitButton2.Name
                _intField3 = 48
                PlotHelpers.EditFill(SplitButton2, _histogram.HP.Histo.Fill, _digitLimit)
            Case SplitButton32.Name
                _intField3 = 54
                PlotHelpers.EditFill(SplitButton32, _histogram.DTraceLine.Fill, _digitLimit)
            Case SplitButton111.Name
                _intField3 = 55
                PlotHelpers.EditFill(SplitButton111, _histogram.FreqPoly.Fill, _digitLimit)
            Case SplitButton5.Name
                _intField3 = 56
                PlotHelpers.EditFill(SplitButton5, _histogram.Normal.Fill, _digitLimit)
        End Select

        StartBackgroundWork()
    End Sub

    ''' <summary>
    ''' Unlike the handlers above, this only reconfigures the button's colours and starts no
    ''' background work.
    ''' </summary>
    Private Sub OnFillColorClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Button As SplitButton
        Button = CType(sender, SplitButton)
        PlotHelpers.ConfigureButtonColors(Button)
    End Sub

    Private Sub OnSymbolChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Num As Integer
        Dim SymbolNumber As Integer
        Dim Button As SplitButton
        Dim Name As String

        Button = CType(sender, SplitButton)
        Num = Button.SelectedIndex + 1
        ' The symbol index comes from the trailing digits of the button's name, so renaming a
        ' button changes which entry of Symbols.Group and _splitButtonArray it drives.
        TextUtilities.SplitTrailingNumber(Button.Name, Name, SymbolNumber)
        PlotHelpers.ApplySymbolStyle(Num, _histogram.Symbols.Group(SymbolNumber))
        ' Redraws the button's preview image after the style is applied, so the icon shows the new
        ' symbol.
        AxisTextDrawing.DrawSymbolByShape(3, _histogram.Symbols.Group(SymbolNumber), _splitButtonArray(SymbolNumber).Image)
        StartBackgroundWork()

    End Sub

    Private Sub OnSymbolSelected(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim SymbolNumber As Integer
        Dim Name As String
        Dim Button As SplitButton

        Button = CType(sender, SplitButton)
        TextUtilities.SplitTrailingNumber(Button.Name, Name, SymbolNumber)
        ' Symbol 0 gets a fixed title; any other symbol gets a prefix followed by its number, so
        ' symbol 3 yields the prefix plus "3".
        Select Case SymbolNumber
            Case 0
                Name = StringTable5.GetResourceId(67028)
            Case Else
                Name = StringTable5.GetResourceId(67071) + SymbolNumber.ToString
        End Select

        ' The edit code and the symbol number are stored before EditSymbol runs.
        _intField3 = 47
        _intField12 = SymbolNumber
        AxisTextDrawing.EditSymbol(_histogram.Symbols.Group(SymbolNumber), Name, _digitLimit)
        AxisTextDrawing.DrawSymbolByShape(3, _histogram.Symbols.Group(SymbolNumber), _splitButtonArray(SymbolNumber).Image)

        StartBackgroundWork()
    End Sub

    Private Sub OnPickerClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Button As SplitButton
        Button = CType(sender, SplitButton)
        PlotHelpers.ConfigureColorPalette(Button)
    End Sub

    ''' <summary>
    ''' Ignored until _isReady is set, so a change during form setup neither writes settings nor
    ''' redraws.
    ''' </summary>
    Private Sub OnPictureSizeModeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox562.CheckedChanged
        If Not _isReady Then Exit Sub
        ' Checked shows the image at actual size and undocked, so it can extend past the panel;
        ' unchecked zooms it to fill the panel.
        If CheckBox562.Checked Then
            AppGlobals.PictureSizeMode = PictureBoxSizeMode.Normal
            PictureBox52.Dock = DockStyle.None
        Else
            AppGlobals.PictureSizeMode = PictureBoxSizeMode.Zoom
            PictureBox52.Dock = DockStyle.Fill
        End If

        ' The size mode is persisted in the main settings file as the text of its numeric enum
        ' value.
        ScreenLayoutHelper.WriteIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(67102), StringTable5.GetResourceId(67117), CStr(AppGlobals.PictureSizeMode), True)
        PicBox_Display()
    End Sub

    ''' <summary>
    ''' Computes four 0/1 flags from the axis settings and enables one button per flag.
    ''' </summary>
    Private Sub UpdateAxisControls()
        _intField17 = 0
        _intField19 = 0
        _intField18 = 0
        _intField20 = 0
        ' _intField19 collects minor ticks and grids on the top and bottom axes, and _intField20
        ' does the same for left and right; any active element sets its flag to 1.
        If _histogram.AxisTop.TickMinor.Active <> 0 Then
            _intField19 = 1
        End If
        If _histogram.AxisBottom.TickMinor.Active <> 0 Then
            _intField19 = 1
        End If
        If _histogram.AxisTop.GridMinor.Active <> 0 Then
            _intField19 = 1
        End If
        If _histogram.AxisBottom.GridMinor.Active <> 0 Then
            _intField19 = 1
        End If
        If _histogram.AxisLeft.TickMinor.Active <> 0 Then
            _intField20 = 1
        End If
        If _histogram.AxisRight.TickMinor.Active <> 0 Then
            _intField20 = 1
        End If
        If _histogram.AxisLeft.GridMinor.Active <> 0 Then
            _intField20 = 1
        End If
        If _histogram.AxisRight.GridMinor.Active <> 0 Then
            _intField20 = 1
        End If

        ' _intField17 collects major ticks, major grids and reference lines on the top and bottom
        ' axes, and _intField18 does the same for left and right.
        If _histogram.AxisTop.TickMajor.Active <> 0 Then
            _intField17 = 1
        End If
        If _histogram.AxisTop.GridMajor.Active <> 0 Then
            _intField17 = 1
        End If
        If _histogram.AxisTop.Ref.Active <> 0 Then
            _intField17 = 1
        End If
        If _histogram.AxisBottom.TickMajor.Active <> 0 Then
            _intField17 = 1
        End If
        If _histogram.AxisBottom.GridMajor.Active <> 0 Then
            _intField17 = 1
        End If
        If _histogram.AxisBottom.Ref.Active <> 0 Then
            _intField17 = 1
        End If

        If _histogram.AxisLeft.TickMajor.Active <> 0 Then
            _intField18 = 1
        End If
        If _histogram.AxisLeft.GridMajor.Active <> 0 Then
            _intField18 = 1
        End If
        If _histogram.AxisLeft.Ref.Active <> 0 Then
            _intField18 = 1
        End If
        If _histogram.AxisRight.TickMajor.Active <> 0 Then
            _intField18 = 1
        End If
        If _histogram.AxisRight.GridMajor.Active <> 0 Then
            _intField18 = 1
        End If
        ' Only an Active value of exactly 1 counts here, unlike the nonzero tests above.
        If _histogram.AxisRight.Ref.Active = 1 Then
            _intField18 = 1
        End If

        ' A Scale of 2 clears both flags for that axis pair, whatever is active: a right axis with
        ' Scale 2 and active ticks still ends with _intField18 = 0. Other Scale values leave the
        ' flags as set.
        Select Case _histogram.AxisRight.Scale
            Case 1
            Case 2
                _intField18 = 0
                _intField20 = 0
        End Select
        Select Case _histogram.AxisTop.Scale
            Case 1
            Case 2
                _intField17 = 0
                _intField19 = 0
        End Select

        ' Flag-to-button mapping: _intField17 to Button142, _intField18 to ButtonFour, _intField19
        ' to Button11 and _intField20 to ButtonTwo.
        If _intField17 = 0 Then
            Button142.Enabled = False
        Else
            Button142.Enabled = True
        End If

        If _intField18 = 0 Then
            ButtonFour.Enabled = False
        Else
            ButtonFour.Enabled = True
        End If

        If _intField19 = 0 Then
            Button11.Enabled = False
        Else
            Button11.Enabled = True
        End If

        If _intField20 = 0 Then
            ButtonTwo.Enabled = False
        Else
            ButtonTwo.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Sets the NumericUpDown that opened the context menu to the clicked item's text. CInt throws
    ''' on non-numeric text, and Value throws if the number lies outside the control's Minimum to
    ''' Maximum range.
    ''' </summary>
    Private Sub OnNumericMenuItemClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim m As ContextMenuStrip
        Dim n As NumericUpDown

        m = CType(CType(sender, ToolStripMenuItem).Owner, ContextMenuStrip)
        n = CType(m.SourceControl, NumericUpDown)
        n.Value = CInt(CType(sender, ToolStripMenuItem).Text)
    End Sub

    ''' <summary>
    ''' Same body as OnNumericMenuItemClick, wired to a different event.
    ''' </summary>
    Private Sub OnNumericMenuItemSelected(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim m As ContextMenuStrip
        Dim n As NumericUpDown

        m = CType(CType(sender, ToolStripMenuItem).Owner, ContextMenuStrip)
        n = CType(m.SourceControl, NumericUpDown)
        n.Value = CInt(CType(sender, ToolStripMenuItem).Text)
    End Sub

    Private Sub LoadPictureBox()
        PictureBox52.SizeMode = AppGlobals.PictureSizeMode
        ' ReadAllBytes throws if the chart file does not exist. The bytes are held in memory, as the
        ' image needs its stream open and the file is not kept locked.
        Dim bytes As New MemoryStream(File.ReadAllBytes(ChartData.SPL.MetaFileName))
        ' The old image is disposed only after the new one is assigned, so the control never shows
        ' a disposed image.
        Dim oldImage As Image = PictureBox52.Image
        PictureBox52.Image = Image.FromStream(bytes)
        If oldImage IsNot Nothing Then oldImage.Dispose()
        ' The size is the image size plus the panel's right and bottom padding, placed at the left
        ' and top padding: a 400x300 image with padding 10 becomes 410x310 at (10,10).
        PictureBox52.Size = New Size(PictureBox52.Image.Width + Panel50.Padding.Right, PictureBox52.Image.Height + Panel50.Padding.Bottom)
        PictureBox52.Location = New Point(Panel50.Padding.Left, Panel50.Padding.Top)
        ' With no series the meta display form is closed; otherwise it is refreshed from the same
        ' chart data.
        If AppGlobals.SeriesCount = 0 Then
            My.Forms.MetaDisplayFrm.Close()
        Else
            AxisTextDrawing.ShowMetaDisplay(ChartData.SPL)
        End If
    End Sub

    Private Sub PopulateLinesList(ByVal SelectedIndex As Integer)
        Dim Key As Boolean
        'This displays the content of the lines list box control.
        Dim g As Integer

        CheckedList1.Items.Clear()

        ' Lines are one-based while list items are zero-based, so line g becomes item g-1,
        ' labelled with the prefix plus g and checked when its Active value is nonzero.
        For g = 1 To _histogram.NumLines
            If _histogram.Line(g).Active = 0 Then
                Key = False
            Else
                Key = True
            End If
            CheckedList1.Items.Add(StringTable5.GetResourceId(67146) + g.ToString, Key)
        Next g
        ' _boolField5 is true only while SelectedIndex is set here, which marks that selection
        ' change as coming from this method.
        _boolField5 = True
        CheckedList1.SelectedIndex = SelectedIndex
        _boolField5 = False
    End Sub

End Class
End Namespace
