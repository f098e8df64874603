Imports Controls
Imports Charting
Imports TXTextControl
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports Microsoft.VisualBasic.PowerPacks

Namespace PASS_2010
Partial Public NotInheritable Class HistogramFrm
    Inherits System.Windows.Forms.Form

#Region "Events"

    Private Sub LoadHorizontalLabelSettings(ByVal Sender As System.Object, ByVal e As System.EventArgs)
        Dim Cnt As Boolean
        Dim Ind, BLab As Integer
        Dim a(4) As String
        a(0) = StringTable5.GetResourceId(67192)
        a(1) = StringTable5.GetResourceId(67223)
        a(2) = StringTable5.GetResourceId(45457)
        a(3) = StringTable5.GetResourceId(45492)
        a(4) = StringTable5.GetResourceId(67264)
        ' List positions start at 0 but the table is read from slot 1, so list item 0 uses
        ' _tLabIndexes(1).
        Ind = _tLabIndexes(CheckedListBox1.SelectedIndex + 1)
        Cnt = CheckedListBox1.GetItemChecked(CheckedListBox1.SelectedIndex)
        ' A label number of 0 or less leaves the controls untouched and skips the preview refresh.
        If Ind > 0 Then
            Dim r As ComboBox = ComboBox36
            ' The array holds five keys, so Ind must be 1 to 5; for example, Ind 3 loads the key
            ' in a(2).
            AppHelpers.LoadComboFromKey(r, a(Ind - 1))
            ComboBox33 = CType(r, ComboBoxNC)
            BLab = Ind
            ' The item's check state is written back into Show here, and the option panels are
            ' enabled only for shown labels.
            If Cnt = True Then
                _histogram.Legend.TLab(BLab).Show = 1
                Panel22.Enabled = True
                panel11.Enabled = True
            Else
                _histogram.Legend.TLab(BLab).Show = 0
                Panel22.Enabled = False
                panel11.Enabled = False
            End If
            If _histogram.Legend.TLab(BLab).ShowByGroups = 0 Then CheckBox15.Checked = False Else CheckBox15.Checked = True
            If _histogram.Legend.TLab(BLab).CustomFont = 0 Then CheckBox83.Checked = False Else CheckBox83.Checked = True
            If _histogram.Legend.TLab(BLab).CustomLayout = 0 Then CheckBox73.Checked = False Else CheckBox73.Checked = True
            If _histogram.Legend.TLab(BLab).CustomTitle = 0 Then CheckBox2.Checked = False Else CheckBox2.Checked = True
            If _histogram.Legend.TLab(BLab).CustomWidth = 0 Then CheckBox63.Checked = False Else CheckBox63.Checked = True
            If _histogram.Legend.TLab(BLab).CustomLength = 0 Then CheckBox52.Checked = False Else CheckBox52.Checked = True
            ' Stored values are used directly as combo positions, so they must lie within the
            ' combo's item count.
            ComboBox16.SelectedIndex = _histogram.Legend.TLab(BLab).ShowSymbols
            ComboBox25.SelectedIndex = _histogram.Legend.TLab(BLab).LabelOrder
            TextBox13.Text = _histogram.Legend.TLab(BLab).CombiningText
            If _histogram.Legend.TLab(BLab).NewColumn = 0 Then CheckBox44.Checked = False Else CheckBox44.Checked = True
            If _histogram.Legend.TLab(BLab).ShowVertSpace = 0 Then CheckBox32.Checked = False Else CheckBox32.Checked = True
            TextBox2.Text = _histogram.Legend.TLab(BLab).Title.Text
            ComboBox36.Text = _histogram.Legend.TLab(BLab).TxT.Text
            SpinBox33.Value = _histogram.Legend.TLab(BLab).Width
            SpinBox27.Value = _histogram.Legend.TLab(BLab).Length
            SpinBox14.Value = _histogram.Legend.TLab(BLab).VerticalSpace
            StartBackgroundWork()
        End If
    End Sub

    Private Sub LoadVerticalLabelSettings(ByVal Sender As System.Object, ByVal e As System.EventArgs)
        Dim BLab As Integer
        Dim Ind As Integer
        Dim Cnt As Boolean
        Ind = CheckedListBox12.SelectedIndex
        Cnt = CheckedListBox12.GetItemChecked(Ind)
        BLab = _verticalLabelIndexes(Ind + 1)
        ' Label numbers run from 1 to NumVLab; anything outside that range leaves the controls as
        ' they were.
        If BLab <= _histogram.Legend.NumVLab And BLab > 0 Then
            ' Unlike the horizontal handler, this only reads Show and never writes the check state
            ' into it.
            If _histogram.Legend.VLab(BLab).Show = 0 Then
                Panel33.Enabled = False
            Else
                Panel33.Enabled = True
            End If
            If _histogram.Legend.VLab(BLab).CustomFont = 0 Then CheckBox72.Checked = False Else CheckBox72.Checked = True
            If _histogram.Legend.VLab(BLab).CustomLayout = 0 Then CheckBox6.Checked = False Else CheckBox6.Checked = True
            If _histogram.Legend.VLab(BLab).CustomTitle = 0 Then CheckBox1.Checked = False Else CheckBox1.Checked = True
            If _histogram.Legend.VLab(BLab).CustomWidth = 0 Then CheckBox5.Checked = False Else CheckBox5.Checked = True
            If _histogram.Legend.VLab(BLab).CustomLength = 0 Then CheckBox45.Checked = False Else CheckBox45.Checked = True
            If _histogram.Legend.VLab(BLab).NewColumn = 0 Then CheckBox35.Checked = False Else CheckBox35.Checked = True
            If _histogram.Legend.VLab(BLab).ShowVertSpace = 0 Then CheckBox26.Checked = False Else CheckBox26.Checked = True
            TextBox25.Text = _histogram.Legend.VLab(BLab).TxT.Text
            TextBox1.Text = _histogram.Legend.VLab(BLab).Title.Text
            SpinBox32.Value = _histogram.Legend.VLab(BLab).Width
            SpinBox24.Value = _histogram.Legend.VLab(BLab).Length
            SpinBox1.Value = _histogram.Legend.VLab(BLab).VerticalSpace
        End If

    End Sub
#End Region
    Public Sub PicBox_Display()
        ' No redraw happens until _isReady is set, and none happens while the form is minimized.
        If Not _isReady Then Exit Sub
        If Me.WindowState = FormWindowState.Minimized Then Exit Sub
        LoadPictureBox()
    End Sub

End Class
End Namespace
