Imports System.IO

Imports Charting.FileUtilities
Imports Charting.StringTable5

Namespace PASS_2010
Partial Public NotInheritable Class HistogramFrm
    Inherits System.Windows.Forms.Form


#Region " Control event handlers "

   Private Sub OnNumericValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)

      If Not _isReady Then
         Exit Sub
      End If
      ' Every handled control must be a SpinBoxNC, or this cast throws.
      Dim mName As String = CType(sender, Global.Controls.SpinBoxNC).Name

      ' Cases match on control Name, so each spinner needs a distinct name. A name with no case
      ' still starts background work.
      Select Case mName

         Case SpinBoxSlot2.Name

            ' Comments are addressed one past the list position. With no selection, SelectedIndex
            ' is -1, so Comments(0) is written.
            _histogram.Labs.Comments(CheckedList2.SelectedIndex + 1).Rotation = SpinBoxSlot2.Value

         Case SpinBox13.Name

            _histogram.Labs.Comments(CheckedList2.SelectedIndex + 1).ShiftV = SpinBox13.Value

         Case SpinBoxSlot1.Name

            _histogram.Labs.Comments(CheckedList2.SelectedIndex + 1).ShiftH = SpinBoxSlot1.Value

         Case SpinBox2.Name

            _histogram.PD.DataWidth = SpinBox2.Value

         Case SpinBox16.Name

            _histogram.PD.DataHeight = SpinBox16.Value

         Case SpinBox8.Name

            _histogram.Legend.MarginInsideLeft = SpinBox8.Value

         Case SpinBox44.Name

            _histogram.Legend.MarginInsideRight = SpinBox44.Value

         Case SpinBox52.Name

            _histogram.Legend.MarginInsideTop = SpinBox52.Value

         Case SpinBox34.Name

            _histogram.Legend.MarginInsideBottom = SpinBox34.Value

         Case SpinBox9.Name

            _histogram.Legend.MarginInsideBetweenColumns = SpinBox9.Value

         Case SpinBox6.Name

            _histogram.Legend.MarginBetweenRowSections = SpinBox6.Value

         Case SpinBox7.Name

            _histogram.Legend.MarginInsideBetweenSymText = SpinBox7.Value

         Case SpinBox04.Name

            _histogram.Legend.MarginLeft = SpinBox04.Value

         Case SpinBox03.Name

            _histogram.Legend.MarginRight = SpinBox03.Value

         Case SpinBox02.Name

            _histogram.Legend.MarginTop = SpinBox02.Value

         Case SpinBox05.Name

            _histogram.Legend.MarginBottom = SpinBox05.Value

         Case SpinBox15.Name

            _histogram.Legend.SpacingAfter = SpinBox15.Value

         Case SpinBox22.Name

            _histogram.Legend.SpacingBefore = SpinBox22.Value

         Case SpinBox01.Name

            _histogram.Legend.ShiftV = SpinBox01.Value

         Case SpinBoxNC86.Name

            _histogram.Legend.ShiftH = SpinBoxNC86.Value

         Case SpinBox14.Name

            ' The selected list position goes through _tLabIndexes, so the list order need not
            ' match TLab order.
            _histogram.Legend.TLab(_tLabIndexes((CheckedListBox1.SelectedIndex) + 1)).VerticalSpace = SpinBox14.Value

         Case SpinBox1.Name

            _histogram.Legend.VLab(_verticalLabelIndexes((CheckedListBox12.SelectedIndex) + 1)).VerticalSpace = SpinBox1.Value

         Case SpinBox42.Name

            _histogram.Legend.TLab(0).Width = SpinBox42.Value

         Case SpinBox33.Name

            _histogram.Legend.TLab(_tLabIndexes((CheckedListBox1.SelectedIndex) + 1)).Width = SpinBox33.Value


         Case SpinBox5.Name

            _histogram.Legend.TLab(0).Length = SpinBox5.Value

         Case SpinBox27.Name

            _histogram.Legend.TLab(_tLabIndexes((CheckedListBox1.SelectedIndex) + 1)).Length = SpinBox27.Value


         Case SpinBox4.Name

            _histogram.Legend.VLab(0).Width = SpinBox4.Value

         Case SpinBox32.Name

            _histogram.Legend.VLab(_verticalLabelIndexes((CheckedListBox12.SelectedIndex) + 1)).Width = SpinBox32.Value

         Case SpinBox55.Name

            _histogram.Legend.VLab(0).Length = SpinBox55.Value

         Case SpinBox24.Name

            _histogram.Legend.VLab(_verticalLabelIndexes((CheckedListBox12.SelectedIndex) + 1)).Length = SpinBox24.Value

         Case SpinBox63.Name

            _histogram.PD.BorderTop = SpinBox63.Value

         Case SpinBox54.Name

            _histogram.PD.BorderBottom = SpinBox54.Value

         Case SpinBox43.Name

            _histogram.PD.BorderLeft = SpinBox43.Value

         Case SpinBox36.Name

            _histogram.PD.BorderRight = SpinBox36.Value

         Case SpinBox2.Name

            _histogram.DTraceLine.FillTransparency = SpinBox2.Value

         Case SpinBox3.Name

            _histogram.DTraceLine.NumCalcs = SpinBox3.Value

         Case SpinBox45.Name

            _histogram.DTraceLine.iOption2 = SpinBox45.Value

         Case SpinBox53.Name

            _histogram.HP.MaxUniques = SpinBox53.Value

         Case SpinBox62.Name

            _histogram.HP.BinCountIn = SpinBox62.Value

         Case SpinBox12.Name

            _histogram.FreqPoly.FillTransparency = SpinBox12.Value

         Case SpinBox3.Name

            _histogram.Normal.FillTransparency = SpinBox3.Value

         Case SpinBox23.Name

            _histogram.Normal.NumCalcs = SpinBox23.Value

         Case SpinBoxSlot3.Name

            _histogram.PD.InteriorTransparency = SpinBoxSlot3.Value

         Case SpinBoxSlot4.Name

            _histogram.PD.BackgroundTransparency = SpinBoxSlot4.Value

         Case SpinBoxNC46.Name

            _histogram.Legend.Transparency = SpinBoxNC46.Value

         Case SpinBox28.Name

            ' Marks that the expression settings changed before the group count is stored.
            ExpressionChanged = 1

            _histogram.Ex.NumGroups = SpinBox28.Value

         Case SpinBox26.Name

            ExpressionChanged = 1

            _histogram.Ex.NumPointsPerGroup = SpinBox26.Value

      End Select

      ' Runs after every accepted change, whatever the case matched.
      StartBackgroundWork()

   End Sub

#End Region

   Private Sub OnApplyHistogram(ByVal sender As System.Object, ByVal e As System.EventArgs)

      ' Replaces the current settings with the defaults for HistogramId. The controls are then
      ' rebuilt so they show those values.
      Charting.HistogramLayout.ApplyHistogramDefaults(HistogramId, _histogram)

      SetUpHistogramControls()

   End Sub

   Private Sub OnOpenFileClicked(ByVal sender As System.Object, ByVal e As System.EventArgs)

      Dim mFlStream_Reader As StreamReader
      Dim mEntStr As String
      Dim mfoundStr As String

      Dim dlg As OpenFileDialog = New OpenFileDialog
      With dlg
         .Filter = GetResourceId(65758)
         .Title = GetResourceId(65841)
         ' UserName holds the last folder a settings file was opened from.
         .InitialDirectory = Charting.AppGlobals.UserName

         If .ShowDialog() = DialogResult.OK Then

            ' Stores the chosen file's folder so the next dialog opens there.
            Charting.AppGlobals.UserName = GetParentPath(.FileName)

            mFlStream_Reader = New StreamReader(.FileName)

            mEntStr = mFlStream_Reader.ReadToEnd()

            ' The stored text is unwrapped before it is parsed into _histogram.
            mfoundStr = Charting.TextCodec.Unwrap(mEntStr)

            Charting.HistogramLayout.ReadHistogram(mfoundStr, _histogram)

            ' The controls are refreshed so they show the loaded settings.
            SetUpHistogramControls()

            mFlStream_Reader.Close()

         End If

      End With

   End Sub

End Class
End Namespace
