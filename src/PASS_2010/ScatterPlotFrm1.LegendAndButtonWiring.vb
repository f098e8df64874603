' Builds the legend's checkable list of active line features, rebuilds the vertical-line legend
' labels, starts background redrawing, and turns orange buttons into a page selector.
' FillLegendCombo rebuilds the list from the plot's Active flags and fills _indexesA, which maps
' each list position to a fixed feature number. It then tries to keep the user's selection and
' asks StartBackgroundWork for a redraw. WireButtonEvents moves every tab page's controls onto one
' panel; OnButtonMouseDown shows the panel control whose name has the same number as the pressed
' button's name.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win.Spread
Imports Controls
Imports Charting.AppHelpers
Imports System.Drawing.Printing
Imports Charting.AxisTextDrawing
Namespace PASS_2010
Partial Public NotInheritable Class ScatterPlotFrm1
	Inherits System.Windows.Forms.Form
	
    Private Sub FillLegendCombo()
        Dim AlreadySelectedLine As Integer
        Dim I, J As Integer
        Dim IsChecked As Boolean
        ' Read before the list is cleared so the same feature can be selected again afterwards;
        ' with nothing selected SelectedIndex is -1, so the lookup reads _indexesA(0).
        AlreadySelectedLine = _indexesA(GetCheckedListBox1().SelectedIndex + 1)
        GetCheckedListBox1().Items.Clear()
        I = 0
        GetPanel103().Enabled = False
        GetPanel6().Enabled = False
        'Regression line:
        If Not _plot.RegLine.Active = 0 Then
            I = I + 1
            _indexesA(I) = 1
            If _plot.Legend.TLab(_indexesA(I)).Show = 0 Then IsChecked = False Else IsChecked = True
            GetCheckedListBox1().Items.Add(Charting.StringTable5.GetResourceId(50493), IsChecked)
        End If
        'Residual Line:
        If Not _plot.ResidLine.Active = 0 Then
            I = I + 1
            _indexesA(I) = 2
            If _plot.Legend.TLab(_indexesA(I)).Show = 0 Then IsChecked = False Else IsChecked = True
            GetCheckedListBox1().Items.Add(Charting.StringTable5.GetResourceId(50528), IsChecked)
        End If
        'Confidence Lines:
        If Not _plot.CLInd.Active = 0 Then
            I = I + 1
            _indexesA(I) = 3
            If _plot.Legend.TLab(_indexesA(I)).Show = 0 Then IsChecked = False Else IsChecked = True
            GetCheckedListBox1().Items.Add(Charting.StringTable5.GetResourceId(282842), IsChecked)
        End If
        'Confidence for mean of Y:
        If Not _plot.CLMean.Active = 0 Then
            I = I + 1
            _indexesA(I) = 4
            If _plot.Legend.TLab(_indexesA(I)).Show = 0 Then IsChecked = False Else IsChecked = True
            GetCheckedListBox1().Items.Add(Charting.StringTable5.GetResourceId(50582), IsChecked)
        End If
        'Polygon:
        If Not _plot.Poly.Active = 0 Then
            I = I + 1
            _indexesA(I) = 5
            If _plot.Legend.TLab(_indexesA(I)).Show = 0 Then IsChecked = False Else IsChecked = True
            GetCheckedListBox1().Items.Add(Charting.StringTable5.GetResourceId(50617), IsChecked)
        End If
        'Lowess:
        If Not _plot.Lowess.Active = 0 Then
            I = I + 1
            _indexesA(I) = 6
            If _plot.Legend.TLab(_indexesA(I)).Show = 0 Then IsChecked = False Else IsChecked = True
            GetCheckedListBox1().Items.Add(Charting.StringTable5.GetResourceId(50638), IsChecked)
        End If
        'Median Smooth:
        If Not _plot.MedSmooth.Active = 0 Then
            I = I + 1
            _indexesA(I) = 7
            If _plot.Legend.TLab(_indexesA(I)).Show = 0 Then IsChecked = False Else IsChecked = True
            GetCheckedListBox1().Items.Add(Charting.StringTable5.GetResourceId(50663), IsChecked)
        End If
        'Cubic Spline:
        If Not _plot.Spline.Active = 0 Then
            I = I + 1
            _indexesA(I) = 8
            If _plot.Legend.TLab(_indexesA(I)).Show = 0 Then IsChecked = False Else IsChecked = True
            GetCheckedListBox1().Items.Add(Charting.StringTable5.GetResourceId(50690), IsChecked)
        End If
        'Connecting lines:
        If Not _plot.ConnLine.Active = 0 Then
            I = I + 1
            _indexesA(I) = 9
            If _plot.Legend.TLab(_indexesA(I)).Show = 0 Then IsChecked = False Else IsChecked = True
            GetCheckedListBox1().Items.Add(Charting.StringTable5.GetResourceId(50717), IsChecked)
        End If
        'Mean Line Vertical:
        If Not _plot.MeanLineVert.Active = 0 Then
            I = I + 1
            _indexesA(I) = 10
            If _plot.Legend.TLab(_indexesA(I)).Show = 0 Then IsChecked = False Else IsChecked = True
            GetCheckedListBox1().Items.Add(Charting.StringTable5.GetResourceId(282875), IsChecked)
        End If
        'Mean Line Horizontal:
        If Not _plot.MeanLineHort.Active = 0 Then
            I = I + 1
            _indexesA(I) = 11
            If _plot.Legend.TLab(_indexesA(I)).Show = 0 Then IsChecked = False Else IsChecked = True
            GetCheckedListBox1().Items.Add(Charting.StringTable5.GetResourceId(282888), IsChecked)
        End If
        ' Puts the selection back on the same feature. Example: Lowess (6) was selected and only
        ' the regression line and Lowess are active now, so _indexesA(1)=1 and _indexesA(2)=6,
        ' which gives SelectedIndex 1. If the feature is gone, the first entry is selected; an
        ' empty list gets no selection and no redraw.
        If I > 0 Then
            J = 0
            For Z = 1 To I
                If _indexesA(Z) = AlreadySelectedLine Then
                    GetCheckedListBox1().SelectedIndex = Z - 1
                    J = 1
                    Exit For
                End If
            Next Z
            If J = 0 Then GetCheckedListBox1().SelectedIndex = 0
            Call StartBackgroundWork()
        End If
    End Sub

    Private Sub DisableOptionTab()
        GetPanel15().Enabled = False
    End Sub

    Private Sub ApplyLegendSelection()
        Dim AlreadySelectedRef As Integer
        ' Adding 1 makes 0 mean nothing is selected, so only a real position is mapped through
        ' ExtraSymbolIndexMap.
        AlreadySelectedRef = GetCheckedListBox2().SelectedIndex + 1
        If AlreadySelectedRef > 0 Then AlreadySelectedRef = ExtraSymbolIndexMap(AlreadySelectedRef)
        GetPanel23().Enabled = False
        ' The symbol labels are resized to match the extra symbol references; Preserve keeps the
        ' entries that already exist at their indexes.
        _plot.Legend.NumSLab = _plot.ExtraSymbols.NumRefs
        ReDim Preserve _plot.Legend.SLab(_plot.ExtraSymbols.NumRefs)
        Call FillSymbolRefList(AlreadySelectedRef)
    End Sub

    Private Sub StartBackgroundWork()
        ' Nothing happens unless AutoFit is on.
        If Not AutoFit Then Exit Sub
        ' While _busyState is nonzero, no second worker is started; only _activeStage is set to 1.
        If _busyState = 0 Then
            _busyState = 1
            ' The scatter data is rebuilt only for init type 1 while _activeTab is 1. Resetting
            ' _activeTab to 0 stops a repeat until it is set again.
            If _plotInput.SPL.GraphicsInitType = 1 AndAlso _activeTab = 1 Then
                Call Charting.AxisTextDrawing.BuildScatterPlotData(_plot.Ex, _plotInput)
                _activeTab = 0
            End If
            _activeStage = 0
            ' The drawing puts the comments' texts back as it found them when it ends, so it gets its
            ' own copy of them, or what was typed while it drew would be undone.
            Dim Drawn As Charting.Charting2.ScatterPlotType = _plot
            Drawn.Labs.Comments = _plot.Labs.Comments?.Clone()
            ' The worker receives the plot and the input as a two-element Object array.
            Worker.RunWorkerAsync(New Object() {Drawn, _plotInput})
        Else
            _activeStage = 1
        End If
    End Sub

    Private Sub RebuildLegendLabels()
        Dim FromReferenceLineLegend() As Charting.Charting2.LegendGroupType
        Dim Temp As Integer
        Dim NumLabels As Integer
        Dim J, K As Integer
        Dim Lab As String
        ' The old entries are deep-cloned because VLab is re-dimensioned below without Preserve,
        ' which would discard them.
        NumLabels = _plot.Legend.NumVLab
        ReDim FromReferenceLineLegend(NumLabels)
        For J = 0 To _plot.Legend.NumVLab
            FromReferenceLineLegend(J) = Charting.AppHelpers.DeepClone(_plot.Legend.VLab(J))
        Next J
        ' Entries 0 to NumLines belong to the main lines and are copied unchanged; one entry is
        ' then added for each extra line, in order.
        _plot.Legend.NumVLab = _plot.NumLines + _plot.NumExtraLines
        ReDim _plot.Legend.VLab(_plot.Legend.NumVLab)
        For J = 0 To _plot.NumLines
            _plot.Legend.VLab(J) = Charting.AppHelpers.DeepClone(FromReferenceLineLegend(J))
        Next J
        Temp = _plot.NumLines
        For J = 1 To _plot.NumExtraLines
            Lab = _plot.ExtraLines(J).Label
            K = 0
            ' Only old entries after the main lines are searched. The loop does not stop at a
            ' match, so the last matching RefLineLabel wins. Example: NumLines=2 and old entry 3
            ' is labelled "A"; with extra lines "B","A", entry 3 gets a new default for B and
            ' entry 4 gets a copy of old entry 3.
            For Z = _plot.NumLines + 1 To NumLabels
                If Lab = FromReferenceLineLegend(Z).RefLineLabel Then K = Z
            Next Z
            Temp = Temp + 1
            If K > 0 Then
                _plot.Legend.VLab(Temp) = Charting.AppHelpers.DeepClone(FromReferenceLineLegend(K))
            Else
                ' An extra line with no earlier entry gets a hidden default entry whose
                ' RefLineLabel is its label, so a later rebuild can match it.
                With _plot.Legend.VLab(Temp)
                    .TxT = Charting.AppHelpers.DeepClone(Charting.PlotHelpers.CreateTextLine(1, Lab, 8, System.Drawing.Color.Black, Charting.StringTable5.GetResourceId(28276), 0, 0, 0, 0, 1, 1, 0, 0, 0))
                    .CustomFont = 0
                    .CustomLabel = 0
                    .CustomLayout = 0
                    .Length = 20
                    .Show = 0
                    .Width = 1
                    .RefLineLabel = Lab
                End With
            End If
        Next J
        Call FillVerticalLabelList(_plot.Legend.NumVLab - 1)
    End Sub

    Private Sub WireButtonEvents()
        Dim Ctl As Control
        ' The controls are copied to an array first. Adding a control to another parent removes it
        ' from the page's collection, which would change the collection while it is being looped
        ' over.
        For Each TPage As TabPage In GetMainTabControl().TabPages
            Dim PageCtls(TPage.Controls.Count - 1) As Control
            TPage.Controls.CopyTo(PageCtls, 0)
            For Each Ctl In PageCtls
                GetAltBlueBorderPanel().Controls.Add(Ctl)
            Next Ctl
        Next TPage
        ' Only ButtonOrange children of this panel are counted and get the MouseDown handler.
        For Each Ctl In GetNcPanel().Controls
            If TypeOf Ctl Is ButtonOrange Then
                _buttonCount = _buttonCount + 1
                AddHandler Ctl.MouseDown, AddressOf OnButtonMouseDown
            End If
        Next Ctl
        ' A simulated left click on the tenth button picks the first page shown. _orangeButton
        ' must already hold a button, because the handler clears its selection. If the tenth
        ' button is already the current one, the handler exits and nothing changes.
        OnButtonMouseDown(GetTenthOrangeButton(), New System.Windows.Forms.MouseEventArgs(Windows.Forms.MouseButtons.Left, 1, 0, 0, 0))
    End Sub

    Private Sub OnButtonMouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim NewButton As ButtonOrange = sender
            ' Pressing the current button again does nothing.
            If NewButton Is _orangeButton Then Exit Sub
            _orangeButton.IsSelected = False
            _orangeButton.TabStop = False
            NewButton.TabStop = True
            NewButton.IsSelected = True
            _orangeButton = NewButton
            ' The number read from the button's name picks the panel control with the same number.
            ' The first such control is enabled and brought to front, and every control with a
            ' different number is disabled.
            Dim Ind As Integer = Charting.TextUtilities.ReadIntegerField(_orangeButton.Name)
            For Each Ctl As Control In GetAltBlueBorderPanel().Controls
                Dim Ind2 As Integer = Charting.TextUtilities.ReadIntegerField(Ctl.Name)
                If Ind = Ind2 Then
                    Ctl.Enabled = True
                    Ctl.BringToFront()
                    Exit For
                End If
            Next
            For Each Ctl As Control In GetAltBlueBorderPanel().Controls
                Dim Ind2 As Integer = Charting.TextUtilities.ReadIntegerField(Ctl.Name)
                If Not Ind = Ind2 Then Ctl.Enabled = False
            Next
        End If
    End Sub

    Private Sub OnSelectedButtonFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim junk As Boolean
        ' Runs once when the form is first shown, so the selected button takes keyboard focus. The
        ' Boolean result of Focus is not used.
        junk = _orangeButton.Focus
    End Sub

End Class
End Namespace
