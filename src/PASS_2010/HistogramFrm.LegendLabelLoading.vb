' Loads the stored settings of one histogram legend label into the editing controls when the user
' selects a label in one of two checked lists, one for horizontal and one for vertical labels.
' Each list position is mapped through an index array to a 1-based label number in the legend.
' Each integer flag of that label becomes a check box that is checked for any nonzero value. The
' horizontal handler also writes the item's checked state into the label, then starts background
' work.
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

    ''' <summary>
    ''' Five string-table keys are gathered so the label number can choose which key fills the text
    ''' combo box.
    ''' </summary>
    Private Sub LoadHorizontalLabelSettings(ByVal Sender As System.Object, ByVal e As System.EventArgs)
        Dim Cnt As Boolean
        Dim Ind, BLab As Integer
        Dim a(4) As String
        a(0) = StringTable5.GetResourceId(67192)
        a(1) = StringTable5.GetResourceId(67223)
        a(2) = StringTable5.GetResourceId(45457)
        a(3) = StringTable5.GetResourceId(45492)
        a(4) = StringTable5.GetResourceId(67264)
        ' The index array is read one past the selected position, so it is 1-based: selecting the
        ' third item reads _tLabIndexes(3). A mapped value of zero or less skips all loading
        ' below.
        Ind = _tLabIndexes(GetCheckedListBox1().SelectedIndex + 1)
        Cnt = GetCheckedListBox1().GetItemChecked(GetCheckedListBox1().SelectedIndex)
        If Ind > 0 Then
            Dim r As ComboBox = GetComboBox36()
            ' Ind is 1-based while the key array is 0-based, so Ind 2 loads from a(1).
            AppHelpers.LoadComboFromKey(r, a(Ind - 1))
            ' The control is stored back as ComboBoxNC; CType throws InvalidCastException if it is
            ' of another type.
            SetComboBox36(CType(r, ComboBoxNC))
            BLab = Ind
            ' The list item's checked state is written into the label's Show flag and decides
            ' whether the two setting panels can be edited.
            If Cnt = True Then
                _histogram.Legend.TLab(BLab).Show = 1
                GetPanel22().Enabled = True
                GetPanel11().Enabled = True
            Else
                _histogram.Legend.TLab(BLab).Show = 0
                GetPanel22().Enabled = False
                GetPanel11().Enabled = False
            End If
            If _histogram.Legend.TLab(BLab).ShowByGroups = 0 Then GetCheckBox15().Checked = False Else GetCheckBox15().Checked = True
            If _histogram.Legend.TLab(BLab).CustomFont = 0 Then GetCheckBox83().Checked = False Else GetCheckBox83().Checked = True
            If _histogram.Legend.TLab(BLab).CustomLayout = 0 Then GetCheckBox73().Checked = False Else GetCheckBox73().Checked = True
            If _histogram.Legend.TLab(BLab).CustomTitle = 0 Then GetCheckBox2().Checked = False Else GetCheckBox2().Checked = True
            If _histogram.Legend.TLab(BLab).CustomWidth = 0 Then GetCheckBox63().Checked = False Else GetCheckBox63().Checked = True
            If _histogram.Legend.TLab(BLab).CustomLength = 0 Then GetCheckBox52().Checked = False Else GetCheckBox52().Checked = True
            ' Stored values are used directly as list positions, so they must lie within each
            ' combo box's item range or setting SelectedIndex throws.
            GetComboBox16().SelectedIndex = _histogram.Legend.TLab(BLab).ShowSymbols
            GetComboBox25().SelectedIndex = _histogram.Legend.TLab(BLab).LabelOrder
            GetTextBox13().Text = _histogram.Legend.TLab(BLab).CombiningText
            If _histogram.Legend.TLab(BLab).NewColumn = 0 Then GetCheckBox44().Checked = False Else GetCheckBox44().Checked = True
            If _histogram.Legend.TLab(BLab).ShowVertSpace = 0 Then GetCheckBox32().Checked = False Else GetCheckBox32().Checked = True
            GetTextBox2().Text = _histogram.Legend.TLab(BLab).Title.Text
            ' Set after the combo was refilled above, so the label's stored text replaces whatever
            ' the reload left showing.
            GetComboBox36().Text = _histogram.Legend.TLab(BLab).TxT.Text
            GetSpinBox33().Value = _histogram.Legend.TLab(BLab).Width
            GetSpinBox27().Value = _histogram.Legend.TLab(BLab).Length
            GetSpinBox14().Value = _histogram.Legend.TLab(BLab).VerticalSpace
            StartBackgroundWork()
        End If
    End Sub

    Private Sub LoadVerticalLabelSettings(ByVal Sender As System.Object, ByVal e As System.EventArgs)
        Dim BLab As Integer
        Dim Ind As Integer
        Dim Cnt As Boolean
        Ind = GetCheckedListBox12().SelectedIndex
        Cnt = GetCheckedListBox12().GetItemChecked(Ind)
        BLab = _verticalLabelIndexes(Ind + 1)
        ' The mapped number must lie between 1 and NumVLab; zero, negative or larger values load
        ' nothing.
        If BLab <= _histogram.Legend.NumVLab And BLab > 0 Then
            ' Here the panel follows the label's stored Show flag, and the list item's checked
            ' state is not written into the label.
            If _histogram.Legend.VLab(BLab).Show = 0 Then
                GetPanel33().Enabled = False
            Else
                GetPanel33().Enabled = True
            End If
            If _histogram.Legend.VLab(BLab).CustomFont = 0 Then GetCheckBox72().Checked = False Else GetCheckBox72().Checked = True
            If _histogram.Legend.VLab(BLab).CustomLayout = 0 Then GetCheckBox6().Checked = False Else GetCheckBox6().Checked = True
            If _histogram.Legend.VLab(BLab).CustomTitle = 0 Then GetCheckBox1().Checked = False Else GetCheckBox1().Checked = True
            If _histogram.Legend.VLab(BLab).CustomWidth = 0 Then GetCheckBox5().Checked = False Else GetCheckBox5().Checked = True
            If _histogram.Legend.VLab(BLab).CustomLength = 0 Then GetCheckBox45().Checked = False Else GetCheckBox45().Checked = True
            If _histogram.Legend.VLab(BLab).NewColumn = 0 Then GetCheckBox35().Checked = False Else GetCheckBox35().Checked = True
            If _histogram.Legend.VLab(BLab).ShowVertSpace = 0 Then GetCheckBox26().Checked = False Else GetCheckBox26().Checked = True
            GetTextBox25().Text = _histogram.Legend.VLab(BLab).TxT.Text
            GetTextBox1().Text = _histogram.Legend.VLab(BLab).Title.Text
            GetSpinBox32().Value = _histogram.Legend.VLab(BLab).Width
            GetSpinBox24().Value = _histogram.Legend.VLab(BLab).Length
            GetSpinBox1().Value = _histogram.Legend.VLab(BLab).VerticalSpace
        End If

    End Sub
#End Region
    Public Sub PicBox_Display()
        ' Skips drawing before the form is ready and while it is minimized, when nothing is
        ' visible to paint.
        If Not _isReady Then Exit Sub
        If Me.WindowState = FormWindowState.Minimized Then Exit Sub
        LoadPictureBox()
    End Sub

End Class
End Namespace
