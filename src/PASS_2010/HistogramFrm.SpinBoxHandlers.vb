' Lets the histogram form's spin boxes, an apply command and a file-open command edit the shared
' _histogram settings object. Each spin-box change is routed by the sender's control name to one
' property of _histogram, and then StartBackgroundWork is called. Applying and opening both
' replace many settings at once and then call SetUpHistogramControls so the controls show the new
' values. Opening reads a file's text, passes it through Charting.TextCodec.Unwrap and parses the
' result into _histogram.
Imports System.IO

Imports Charting.FileUtilities
Imports Charting.StringTable5

Namespace PASS_2010
Partial Public NotInheritable Class HistogramFrm
    Inherits System.Windows.Forms.Form


#Region " Control event handlers "

   Private Sub OnNumericValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)

      ' Until _isReady is set, value changes are ignored entirely: nothing is written to
      ' _histogram and no background work starts.
      If Not _isReady Then
         Exit Sub
      End If
      ' The cast throws if the sender is not a SpinBoxNC. Dispatch compares control names, so each
      ' spin box needs a unique Name, because only the first matching Case runs.
      Dim mName As String = CType(sender, Global.Controls.SpinBoxNC).Name

      Select Case mName

         Case SpinBoxSlot2.Name

            ' The list index is shifted by one, so SelectedIndex 0 edits Comments(1). With no
            ' selection, SelectedIndex is -1 and Comments(0) is written.
            _histogram.Labs.Comments(GetCheckedList2().SelectedIndex + 1).Rotation = SpinBoxSlot2.Value

         Case GetSpinBox13().Name

            _histogram.Labs.Comments(GetCheckedList2().SelectedIndex + 1).ShiftV = GetSpinBox13().Value

         Case SpinBoxSlot1.Name

            _histogram.Labs.Comments(GetCheckedList2().SelectedIndex + 1).ShiftH = SpinBoxSlot1.Value

         Case GetSpinBox2().Name

            _histogram.PD.DataWidth = GetSpinBox2().Value

         Case GetSpinBox16().Name

            _histogram.PD.DataHeight = GetSpinBox16().Value

         Case GetSpinBox8().Name

            _histogram.Legend.MarginInsideLeft = GetSpinBox8().Value

         Case GetSpinBox44().Name

            _histogram.Legend.MarginInsideRight = GetSpinBox44().Value

         Case GetSpinBox52().Name

            _histogram.Legend.MarginInsideTop = GetSpinBox52().Value

         Case GetSpinBox34().Name

            _histogram.Legend.MarginInsideBottom = GetSpinBox34().Value

         Case GetSpinBox9().Name

            _histogram.Legend.MarginInsideBetweenColumns = GetSpinBox9().Value

         Case GetSpinBox6().Name

            _histogram.Legend.MarginBetweenRowSections = GetSpinBox6().Value

         Case GetSpinBox7().Name

            _histogram.Legend.MarginInsideBetweenSymText = GetSpinBox7().Value

         Case GetSpinBox04().Name

            _histogram.Legend.MarginLeft = GetSpinBox04().Value

         Case GetSpinBox03().Name

            _histogram.Legend.MarginRight = GetSpinBox03().Value

         Case GetSpinBox02().Name

            _histogram.Legend.MarginTop = GetSpinBox02().Value

         Case GetSpinBox05().Name

            _histogram.Legend.MarginBottom = GetSpinBox05().Value

         Case GetSpinBox15().Name

            _histogram.Legend.SpacingAfter = GetSpinBox15().Value

         Case GetSpinBox22().Name

            _histogram.Legend.SpacingBefore = GetSpinBox22().Value

         Case GetSpinBox01().Name

            _histogram.Legend.ShiftV = GetSpinBox01().Value

         Case GetSpinBoxNC86().Name

            _histogram.Legend.ShiftH = GetSpinBoxNC86().Value

         Case GetSpinBox14().Name

            ' The selected row is mapped through _tLabIndexes at position SelectedIndex + 1, so
            ' the list order need not match TLab order. For example, row 2 reads _tLabIndexes(3).
            _histogram.Legend.TLab(_tLabIndexes((GetCheckedListBox1().SelectedIndex) + 1)).VerticalSpace = GetSpinBox14().Value

         Case GetSpinBox1().Name

            ' Same mapping as the TLab cases, but through _verticalLabelIndexes for the VLab
            ' entries.
            _histogram.Legend.VLab(_verticalLabelIndexes((GetCheckedListBox12().SelectedIndex) + 1)).VerticalSpace = GetSpinBox1().Value

         Case GetSpinBox42().Name

            ' This case and the other TLab(0) and VLab(0) cases always write entry 0, whatever row
            ' is selected.
            _histogram.Legend.TLab(0).Width = GetSpinBox42().Value

         Case GetSpinBox33().Name

            _histogram.Legend.TLab(_tLabIndexes((GetCheckedListBox1().SelectedIndex) + 1)).Width = GetSpinBox33().Value


         Case GetSpinBox5().Name

            _histogram.Legend.TLab(0).Length = GetSpinBox5().Value

         Case GetSpinBox27().Name

            _histogram.Legend.TLab(_tLabIndexes((GetCheckedListBox1().SelectedIndex) + 1)).Length = GetSpinBox27().Value


         Case GetSpinBox4().Name

            _histogram.Legend.VLab(0).Width = GetSpinBox4().Value

         Case GetSpinBox32().Name

            _histogram.Legend.VLab(_verticalLabelIndexes((GetCheckedListBox12().SelectedIndex) + 1)).Width = GetSpinBox32().Value

         Case GetSpinBox55().Name

            _histogram.Legend.VLab(0).Length = GetSpinBox55().Value

         Case GetSpinBox24().Name

            _histogram.Legend.VLab(_verticalLabelIndexes((GetCheckedListBox12().SelectedIndex) + 1)).Length = GetSpinBox24().Value

         Case GetSpinBox63().Name

            _histogram.PD.BorderTop = GetSpinBox63().Value

         Case GetSpinBox54().Name

            _histogram.PD.BorderBottom = GetSpinBox54().Value

         Case GetSpinBox43().Name

            _histogram.PD.BorderLeft = GetSpinBox43().Value

         Case GetSpinBox36().Name

            _histogram.PD.BorderRight = GetSpinBox36().Value

         Case SpinBox2.Name

            _histogram.DTraceLine.FillTransparency = SpinBox2.Value

         Case GetSpinBox3().Name

            _histogram.DTraceLine.NumCalcs = GetSpinBox3().Value

         Case GetSpinBox45().Name

            _histogram.DTraceLine.iOption2 = GetSpinBox45().Value

         Case GetSpinBox53().Name

            _histogram.HP.MaxUniques = GetSpinBox53().Value

         Case GetSpinBox62().Name

            _histogram.HP.BinCountIn = GetSpinBox62().Value

         Case GetSpinBox12().Name

            _histogram.FreqPoly.FillTransparency = GetSpinBox12().Value

         Case SpinBox3.Name

            _histogram.Normal.FillTransparency = SpinBox3.Value

         Case GetSpinBox23().Name

            _histogram.Normal.NumCalcs = GetSpinBox23().Value

         Case SpinBoxSlot3.Name

            _histogram.PD.InteriorTransparency = SpinBoxSlot3.Value

         Case SpinBoxSlot4.Name

            _histogram.PD.BackgroundTransparency = SpinBoxSlot4.Value

         Case GetSpinBoxNC46().Name

            _histogram.Legend.Transparency = GetSpinBoxNC46().Value

         Case GetSpinBox28().Name

            ' Only the two Ex cases set ExpressionChanged. Every other case leaves it unchanged.
            ExpressionChanged = 1

            _histogram.Ex.NumGroups = GetSpinBox28().Value

         Case GetSpinBox26().Name

            ExpressionChanged = 1

            _histogram.Ex.NumPointsPerGroup = GetSpinBox26().Value

      End Select

      ' This runs after every change that passes the ready check, even when the sender's name
      ' matches no Case and nothing was assigned.
      StartBackgroundWork()

   End Sub

#End Region

   Private Sub OnApplyHistogram(ByVal sender As System.Object, ByVal e As System.EventArgs)

      ' Defaults are written into _histogram first, then the controls are refreshed from it.
      ' Reversing the order would show the old values.
      Charting.HistogramLayout.ApplyHistogramDefaults(HistogramId, _histogram)

      SetUpHistogramControls()

   End Sub

   Private Sub OnOpenFileClicked(ByVal sender As System.Object, ByVal e As System.EventArgs)

      Dim mEntStr As String
      Dim mfoundStr As String

      Dim dlg As OpenFileDialog = New OpenFileDialog
      With dlg
         ' The filter and title strings come from resource lookups by numeric id.
         .Filter = GetResourceId(65758)
         .Title = GetResourceId(65841)
         ' Charting.AppGlobals.UserName serves here as the dialog's starting folder.
         .InitialDirectory = Charting.AppGlobals.UserName

         If .ShowDialog() = DialogResult.OK Then

            ' The chosen file's parent folder is stored back into the same shared field, so the
            ' next open dialog starts there.
            Charting.AppGlobals.UserName = GetParentPath(.FileName)

            ' Read whole and closed at once, so a file whose settings stop the reading can be saved over.
            mEntStr = File.ReadAllText(.FileName)

            ' The raw text is unwrapped before parsing, so ReadHistogram receives the decoded
            ' content rather than the file's contents as stored.
            mfoundStr = Charting.TextCodec.Unwrap(mEntStr)

            Charting.HistogramLayout.ReadHistogram(mfoundStr, _histogram)

            ' The controls are refreshed only after ReadHistogram has updated _histogram. If the
            ' dialog is cancelled, nothing is read or changed.
            SetUpHistogramControls()

         End If

      End With

   End Sub

End Class
End Namespace
