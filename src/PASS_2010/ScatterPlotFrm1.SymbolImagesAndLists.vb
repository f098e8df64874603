' Handles the scatter-plot form's symbol split-buttons, zoom check box and numeric context menus,
' and rebuilds its checked lists of lines, labels, comments and symbol groups from the shared
' _plot model. The symbol handlers branch on the sending button. The button from
' GetSplitButtonSlot81 edits the extra-symbol group chosen in GetCheckedListBox6. Any other button
' edits the Symbols group numbered by the trailing digits of its name. Both branches redraw that
' button's image and then call StartBackgroundWork. The Fill*List methods map one-based model
' arrays onto zero-based list items, and two of them keep arrays that map list positions back to
' model indices.
Imports Charting
Imports Controls

Namespace PASS_2010
Partial Public NotInheritable Class ScatterPlotFrm1
    Inherits System.Windows.Forms.Form

'SplitButton Event Handlers Update Properties and the Plot
    Private Sub ApplyExtraSymbolImage(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The dropdown's SelectedIndex is zero-based but ApplySymbolStyle gets it plus one, so
        ' picking the first entry passes 1.
        Dim TempButton As SplitButton = CType(sender, SplitButton)
        Dim i As Integer = TempButton.SelectedIndex + 1
        Dim k As Integer
        Dim ButtonName As String
        ButtonName = TempButton.Name
        If ButtonName = GetSplitButtonSlot81().Name Then
            ' The list position is zero-based and the groups are one-based, so list item 0 selects
            ' ExtraSymbols.Group(1).
            k = GetCheckedListBox6().SelectedIndex + 1
            PlotHelpers.ApplySymbolStyle(i, _plot.ExtraSymbols.Group(k))
            Call AxisTextDrawing.DrawSymbolByShape(3, _plot.ExtraSymbols.Group(k), GetSplitButtonSlot81().Image)
        Else 'Ref line
            Dim RN As String
            Dim RI As Integer
            ' RI indexes both _plot.Symbols.Group and SymbolButtons, so a button's trailing number
            ' must match its slot in SymbolButtons.
            TextUtilities.SplitTrailingNumber(TempButton.Name, RN, RI)
            PlotHelpers.ApplySymbolStyle(i, _plot.Symbols.Group(RI))
            Call AxisTextDrawing.DrawSymbolByShape(3, _plot.Symbols.Group(RI), SymbolButtons(RI).Image)
        End If
        ' Runs after either branch, once the group's style and its button image are both updated.
        StartBackgroundWork()
    End Sub

    Private Sub ApplySymbolImage(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim TempButton As SplitButton = CType(sender, SplitButton)
        Dim i As Integer
        Dim n As String
        Dim Id As Integer
        Dim ButtonName As String
        ButtonName = TempButton.Name
        If ButtonName = GetSplitButtonSlot81().Name Then
            i = GetCheckedListBox6().SelectedIndex + 1
            ' The two branches set different kind codes, 46 here and 47 below, together with the
            ' group's one-based index.
            SelectedSymbolKind = 46
            SelectedSymbolIndex = i
            AxisTextDrawing.EditSymbol(_plot.ExtraSymbols.Group(i), "Symbol" + i.ToString(), SymbolColor)
            Call AxisTextDrawing.DrawSymbolByShape(3, _plot.ExtraSymbols.Group(i), GetSplitButtonSlot81().Image)
        Else 'Ref line
            TextUtilities.SplitTrailingNumber(TempButton.Name, n, Id)
            ' When Id comes back as 0, Group(0) is edited under the caption "DefaultSplitbutton";
            ' otherwise a name ending in 3 gives the caption "Symbol3".
            If Id = 0 Then
                n = "DefaultSplitbutton"
            Else
                n = "Symbol" + Id.ToString()
            End If
            SelectedSymbolKind = 47
            SelectedSymbolIndex = Id
            AxisTextDrawing.EditSymbol(_plot.Symbols.Group(Id), n, SymbolColor)
            Call AxisTextDrawing.DrawSymbolByShape(3, _plot.Symbols.Group(Id), SymbolButtons(Id).Image)
        End If
        StartBackgroundWork()
    End Sub

    Private Sub OpenSymbolEditor(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim TempButton As SplitButton = CType(sender, SplitButton)
        ' Only hands the sender to ConfigureColorPalette; nothing is redrawn and no background
        ' work starts here.
        PlotHelpers.ConfigureColorPalette(TempButton)
    End Sub

    Private Sub ZoomCheckChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ResetCheckBox.CheckedChanged
        ' Nothing changes unless AutoFit is set. Checked shows the image at natural size undocked;
        ' unchecked zooms it to fill the box.
        If AutoFit Then
            If GetResetCheckBox().Checked Then
                AppGlobals.PictureSizeMode = PictureBoxSizeMode.Normal
                GetPreviewBox().Dock = DockStyle.None
            Else
                AppGlobals.PictureSizeMode = PictureBoxSizeMode.Zoom
                GetPreviewBox().Dock = DockStyle.Fill
            End If
            ' CStr of the enum writes its numeric value, so the setting is stored as a number
            ' before the display is redrawn.
            ScreenLayoutHelper.WriteIniValue(ScreenLayoutHelper.SettingsFile.Main, StringTable5.GetResourceId(67102), StringTable5.GetResourceId(67117), CStr(AppGlobals.PictureSizeMode), True)
            PicBox_Display()
        End If
    End Sub

    Private Sub UpdateAxisControlStates()

        ' Each flag starts at 0 and is raised to 1 when any related axis element is active, so the
        ' checks work as an OR. The "Top" flag covers the top and bottom axes, and the "Left" flag
        ' covers the left and right axes.
        TopAxisMarksEnabled = 0
        HorizontalMinorTicks = 0
        LeftAxisMarksEnabled = 0
        VerticalMinorTicks = 0

        If _plot.AxisTop.TickMinor.Active <> 0 Then HorizontalMinorTicks = 1
        If _plot.AxisBottom.TickMinor.Active <> 0 Then HorizontalMinorTicks = 1
        If _plot.AxisTop.GridMinor.Active <> 0 Then HorizontalMinorTicks = 1
        If _plot.AxisBottom.GridMinor.Active <> 0 Then HorizontalMinorTicks = 1

        If _plot.AxisLeft.TickMinor.Active <> 0 Then VerticalMinorTicks = 1
        If _plot.AxisRight.TickMinor.Active <> 0 Then VerticalMinorTicks = 1
        If _plot.AxisLeft.GridMinor.Active <> 0 Then VerticalMinorTicks = 1
        If _plot.AxisRight.GridMinor.Active <> 0 Then VerticalMinorTicks = 1

        If _plot.AxisTop.TickMajor.Active <> 0 Then TopAxisMarksEnabled = 1
        If _plot.AxisTop.GridMajor.Active <> 0 Then TopAxisMarksEnabled = 1
        If _plot.AxisTop.Ref.Active <> 0 Then TopAxisMarksEnabled = 1
        If _plot.AxisBottom.TickMajor.Active <> 0 Then TopAxisMarksEnabled = 1
        If _plot.AxisBottom.GridMajor.Active <> 0 Then TopAxisMarksEnabled = 1
        If _plot.AxisBottom.Ref.Active <> 0 Then TopAxisMarksEnabled = 1

        If _plot.AxisLeft.TickMajor.Active <> 0 Then LeftAxisMarksEnabled = 1
        If _plot.AxisLeft.GridMajor.Active <> 0 Then LeftAxisMarksEnabled = 1
        If _plot.AxisLeft.Ref.Active <> 0 Then LeftAxisMarksEnabled = 1
        If _plot.AxisRight.TickMajor.Active <> 0 Then LeftAxisMarksEnabled = 1
        If _plot.AxisRight.GridMajor.Active <> 0 Then LeftAxisMarksEnabled = 1
        If _plot.AxisRight.Ref.Active = 1 Then LeftAxisMarksEnabled = 1

        ' A Scale of 2 clears the vertical flags whatever is active. Case 1 and any other value
        ' leave them as set above.
        Select Case _plot.AxisRight.Scale
            Case 1
            Case 2
                LeftAxisMarksEnabled = 0
                VerticalMinorTicks = 0
        End Select

        ' Same rule for the horizontal flags, driven by the top axis scale.
        Select Case _plot.AxisTop.Scale
            Case 1
            Case 2
                TopAxisMarksEnabled = 0
                HorizontalMinorTicks = 0
        End Select

        ' Each of the four flags enables or disables exactly one button.
        If TopAxisMarksEnabled = 0 Then
            ReadButton22().Enabled = False
        Else
            ReadButton22().Enabled = True
        End If

        If LeftAxisMarksEnabled = 0 Then
            ReadButton24().Enabled = False
        Else
            ReadButton24().Enabled = True
        End If

        If HorizontalMinorTicks = 0 Then
            ReadButton50().Enabled = False
        Else
            ReadButton50().Enabled = True
        End If

        If VerticalMinorTicks = 0 Then
            GetButton06().Enabled = False
        Else
            GetButton06().Enabled = True
        End If

    End Sub

    Private Sub MenuItemValueSelected(sender As System.Object, e As System.EventArgs)
        Dim ZoomMenuStrip As ContextMenuStrip
        Dim ThisTextBox As NumericUpDown
        ' The menu's SourceControl is the NumericUpDown it was opened on, and the clicked item's
        ' text becomes that control's value. Non-numeric text would make CInt throw.
        ZoomMenuStrip = CType(CType(sender, System.Windows.Forms.ToolStripMenuItem).Owner, ContextMenuStrip)
        ThisTextBox = CType(ZoomMenuStrip.SourceControl, NumericUpDown)
        ThisTextBox.Value = CInt(CType(sender, System.Windows.Forms.ToolStripMenuItem).Text)
    End Sub

    'Contex Menu Event Handlers
    Private Sub MenuItemValueChosen(sender As System.Object, e As System.EventArgs)
        Dim ZoomMenuStrip As ContextMenuStrip
        Dim ThisTextBox As NumericUpDown
        ' Same lookup as MenuItemValueSelected: the clicked item's number goes into the control
        ' that opened the menu.
        ZoomMenuStrip = CType(CType(sender, System.Windows.Forms.ToolStripMenuItem).Owner, ContextMenuStrip)
        ThisTextBox = CType(ZoomMenuStrip.SourceControl, NumericUpDown)
        ThisTextBox.Value = CInt(CType(sender, System.Windows.Forms.ToolStripMenuItem).Text)
    End Sub

    Private Sub LoadMetaFilePreview()

        ' The size mode is applied before the new image is assigned.
        GetPreviewBox().SizeMode = AppGlobals.PictureSizeMode

        ' The bytes are held in memory, as the image needs its stream open and the file is not kept locked.
        Dim fs1 As New System.IO.MemoryStream(System.IO.File.ReadAllBytes(_plotInput.SPL.MetaFileName))

        ' The old image is kept and disposed only after the replacement is assigned, so the box
        ' never holds a disposed image.
        Dim oldImage As System.Drawing.Image = GetPreviewBox().Image
        GetPreviewBox().Image = System.Drawing.Image.FromStream(fs1)
        If oldImage IsNot Nothing Then oldImage.Dispose()

        ' The box is sized to the image plus the footer panel's right and bottom padding. A
        ' 400x300 image with padding 10 gives 410x310, placed at the left and top padding offset.
        GetPreviewBox().Size = New System.Drawing.Size(GetPreviewBox().Image.Width + GetFooterPanel().Padding.Right, GetPreviewBox().Image.Height + GetFooterPanel().Padding.Bottom)

        GetPreviewBox().Location = New System.Drawing.Point(GetFooterPanel().Padding.Left, GetFooterPanel().Padding.Top)


        ' With no series the splash form is closed; otherwise the metafile display is shown.
        If AppGlobals.SeriesCount = 0 Then
            MyServices.DialogFactory.GetSplashForm().Close()
        Else
            AxisTextDrawing.ShowMetaDisplay(_plotInput.SPL)
        End If


    End Sub

    Private Sub FillLineList(ByVal SelectIndex As Integer)

        Dim i As Integer
        Dim Flag As Boolean

        ' One item per model line, checked when that line's Active value is nonzero.
        GetCheckedListBox5().Items.Clear()

        For i = 1 To _plot.NumLines
            If _plot.Line(i).Active = 0 Then
                Flag = False
            Else
                Flag = True
            End If
            GetCheckedListBox5().Items.Add("Symbol" + i.ToString(), Flag)
        Next i

        ' The flag is true only during the SelectedIndex assignment; SelectIndex is used as a
        ' zero-based position.
        IsUpdatingLineList = True

        GetCheckedListBox5().SelectedIndex = SelectIndex

        IsUpdatingLineList = False

    End Sub

    Private Sub FillVerticalLabelList(ByVal SelectIndex As Integer)

        Dim i, j, Id As Integer
        Dim Flag As Boolean


        Id = 0
        ' Active lines are listed first, then the reference-line labels stored after NumLines.
        ' SymbolIndexMap maps each one-based list position back to its VLab index.
        GetCheckedListBox3().Items.Clear()

        ReDim Preserve SymbolIndexMap(_plot.Legend.NumVLab)

        For i = 1 To _plot.NumLines
            If _plot.Line(i).Active <> 1 Then Continue For
            Id = Id + 1
            SymbolIndexMap(Id) = i
            If _plot.Legend.VLab(i).Show = 0 Then
                Flag = False
            Else
                Flag = True
            End If
            GetCheckedListBox3().Items.Add("Symbol" + i.ToString(), Flag)
        Next i

        For j = _plot.NumLines + 1 To _plot.Legend.NumVLab
            Id = Id + 1
            SymbolIndexMap(Id) = j
            If _plot.Legend.VLab(j).Show = 0 Then
                Flag = False
            Else
                Flag = True
            End If
            GetCheckedListBox3().Items.Add(_plot.Legend.VLab(j).RefLineLabel, Flag)
        Next j

        ' An empty list keeps no selection.
        If Id = 0 Then Exit Sub

        ' Clamps the selection to 0..Id-1, so SelectIndex 7 with four items selects 3 and a
        ' negative value selects 0.
        GetCheckedListBox3().SelectedIndex = SpecialFunctions.Maximum(SpecialFunctions.Minimum(SelectIndex, Id - 1), 0)

    End Sub

    Private Sub FillCommentList(ByVal SelectIndex As Integer)
        Dim i As Integer
        Dim NewSelectindex As Integer
        Dim Flag As Boolean

        GetCheckedListBox7().Items.Clear()

        For i = 1 To _plot.Labs.NumComments
            If _plot.Labs.Comments(i).Active = 0 Then
                Flag = False
            Else
                Flag = True
            End If
            GetCheckedListBox7().Items.Add(_plot.Labs.Comments(i).Text, Flag)
        Next i

        ' The selection is capped from above only, at the last comment.
        NewSelectindex = SpecialFunctions.Minimum(SelectIndex, _plot.Labs.NumComments - 1)

        GetCheckedListBox7().SelectedIndex = NewSelectindex

    End Sub

    Private Sub FillGroupLabelList(ByVal SelectIndex As Integer)
        Dim i As Integer
        Dim Flag As Boolean
        Dim Temp As String

        GetCheckedListBox4().Items.Clear()

        For i = 1 To _plot.Legend.NumGLab
            ' Items follow GroupOrder, so item i names and checks the group stored at
            ' GroupOrder(i), not group i.
            Temp = "Symbol" + _plot.Legend.GroupOrder(i).ToString()
            Flag = True
            If _plot.Legend.GLab(_plot.Legend.GroupOrder(i)).Show = 0 Then Flag = False
            GetCheckedListBox4().Items.Add(Temp, Flag)
        Next i

        GetCheckedListBox4().SelectedIndex = SelectIndex

    End Sub

    Private Sub FillExtraSymbolList(ByVal SelectIndex As Integer)
        Dim NewSelectIndex As Integer
        Dim i As Integer
        Dim Flag As Boolean
        GetCheckedListBox6().Items.Clear()

        For i = 1 To _plot.ExtraSymbols.NumGroups
            Flag = False
            If _plot.ExtraSymbols.Ref(i).Active <> 0 Then Flag = True
            GetCheckedListBox6().Items.Add("Symbol" + i.ToString(), Flag)
        Next i

        ' SelectIndex is treated as one-based and turned into a zero-based position, floored at 0;
        ' 3 gives 2 and 0 gives 0.
        NewSelectIndex = SpecialFunctions.Maximum(SelectIndex - 1, 0)

        GetCheckedListBox6().SelectedIndex = NewSelectIndex
    End Sub

    Private Sub FillSymbolRefList(ByVal SelectIndex As Integer)

        Dim i As Integer
        Dim Flag As Boolean

        Dim Temp As Integer = 0

        GetCheckedListBox2().Items.Clear()

        ' Only active refs are listed, and their checks come from Legend.SLab. ExtraSymbolIndexMap
        ' maps each list position to its ref index.
        ReDim Preserve ExtraSymbolIndexMap(_plot.ExtraSymbols.NumRefs)

        For i = 1 To _plot.ExtraSymbols.NumRefs
            If _plot.ExtraSymbols.Ref(i).Active = 0 Then Continue For
            Temp = Temp + 1
            ExtraSymbolIndexMap(Temp) = i
            If _plot.Legend.SLab(i).Show = 0 Then
                Flag = False
            Else
                Flag = True
            End If
            GetCheckedListBox2().Items.Add("Symbol" + i.ToString(), Flag)
        Next i

        If Temp = 0 Then Exit Sub

        Dim Found As Integer

        IsUpdatingRefList = True
        Found = 0
        ' SelectIndex is a ref index, not a list position, so the map is searched for it. With
        ' active refs 2, 5 and 6 and SelectIndex 5, list item 1 is selected.
        For i = 1 To Temp

            If ExtraSymbolIndexMap(i) = SelectIndex Then

                GetCheckedListBox2().SelectedIndex = i - 1

                Found = 1

                Exit For

            End If

        Next

        ' An inactive or unknown ref falls back to the first item.
        If Found = 0 Then GetCheckedListBox2().SelectedIndex = 0

        IsUpdatingRefList = False

    End Sub

End Class
End Namespace
