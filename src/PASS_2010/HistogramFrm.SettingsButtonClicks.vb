' Routes each click from the histogram settings form's buttons to an edit of the shared _histogram
' chart definition, picking the branch by comparing the sender's Name with each known button's
' Name. Most branches store a numeric code in _intField3 and then open a PlotHelpers or
' HistogramLayout editor on one element: titles, axis labels, legend labels, tick marks, scales,
' borders, comments or estimation symbols. Other branches change arrays directly: they add or
' delete lines and comments, or reorder legend groups and list-box orders. Clicks are ignored
' until _isReady is set. If OK is still True at the end, StartBackgroundWork is called.
Option Strict Off
Option Explicit On
Imports Charting
Imports Charting.StringTable5, VB = Microsoft.VisualBasic
Imports Controls

Namespace PASS_2010
Partial Public Class HistogramFrm
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Select Case compares names as strings and the first matching Case wins, so two buttons
	''' sharing a Name would both go to the earlier branch. The CType of d throws
	''' InvalidCastException if the sender is not a Button.
	''' </summary>
	Private Sub OnSettingsButtonClick(ByVal d As System.Object, ByVal e As System.EventArgs)
		Dim Sym As Charting2.SymbolGroupsStructure
		Dim Line As Charting2.LineGroupsStructure
		Dim VLab() As Charting2.LegendGroupType
		Dim Btn As System.Windows.Forms.Button
		Dim Lst As ListBoxNC
		' Only the move-up and move-down boundary cases clear this, and they exit at once. It is
		' also passed as the last argument of ReorderListBoxItems, whose result then decides
		' whether StartBackgroundWork runs.
		Dim OK As Boolean = True 'Assume everything OK
		' Until the form sets _isReady, a click changes no state and starts no background work.
		If Not _isReady Then
			Exit Sub
		End If
		' These scratch integers are reused as array indexes by different branches; no value
		' carries from one branch to another.
		Dim I, J, K, L, K1, Vec, Num, Low As Integer
		Select Case CType(d, System.Windows.Forms.Button).Name
			Case GetButton32().Name
				' Codes seen here: 101–118 for layout editors, 1–40 for single-line text editors,
				' 201–208 for tick marks, 217–220 for scale and extension dialogs, 314–321 for
				' borders and comments, and 620 for estimation. Case Else resets the code to 0.
				_intField3 = 101
				' The first two EditTextLayout arguments follow the target. The first is 2 for
				' top, 3 for bottom, 0 for left and 1 for right. The second is 0 for top/bottom
				' titles, 1 for left/right titles, 2 for axis labels and 3 for reference and
				' legend labels.
				Call PlotHelpers.EditTextLayout(2, 0, StringTable5.GetResourceId(62116), _histogram.Labs.TitleTop1, _digitLimit)

			Case GetButton73().Name
				_intField3 = 102
				Call PlotHelpers.EditTextLayout(2, 0, StringTable5.GetResourceId(62153), _histogram.Labs.TitleTop2, _digitLimit)

			Case GetButton9().Name
				_intField3 = 103
				Call PlotHelpers.EditTextLayout(3, 0, StringTable5.GetResourceId(62190), _histogram.Labs.TitleBottom1, _digitLimit)

			Case GetButton54().Name
				_intField3 = 104
				Call PlotHelpers.EditTextLayout(3, 0, StringTable5.GetResourceId(62233), _histogram.Labs.TitleBottom2, _digitLimit)

			Case GetNcButton5().Name
				_intField3 = 105
				Call PlotHelpers.EditTextLayout(0, 1, StringTable5.GetResourceId(62276), _histogram.Labs.TitleLeft1, _digitLimit)

			Case GetButton110().Name
				_intField3 = 106
				Call PlotHelpers.EditTextLayout(0, 1, StringTable5.GetResourceId(62315), _histogram.Labs.TitleLeft2, _digitLimit)

			Case GetNcButton3().Name
				_intField3 = 107
				Call PlotHelpers.EditTextLayout(1, 1, StringTable5.GetResourceId(62354), _histogram.Labs.TitleRight1, _digitLimit)

			Case GetNcButton1().Name
				_intField3 = 108
				Call PlotHelpers.EditTextLayout(1, 1, StringTable5.GetResourceId(62395), _histogram.Labs.TitleRight2, _digitLimit)

			Case get_Button3().Name
				_intField3 = 109
				Call PlotHelpers.EditTextLayout(0, 2, StringTable5.GetResourceId(62436), _histogram.AxisLeft.Label, _digitLimit)

			Case get_Button1().Name
				_intField3 = 110
				Call PlotHelpers.EditTextLayout(1, 2, StringTable5.GetResourceId(62481), _histogram.AxisRight.Label, _digitLimit)

			Case Button7().Name
				_intField3 = 111
				Call PlotHelpers.EditTextLayout(2, 0, StringTable5.GetResourceId(62528), _histogram.AxisTop.Label, _digitLimit)

			Case Button5A.Name
				_intField3 = 112
				Call PlotHelpers.EditTextLayout(3, 0, StringTable5.GetResourceId(62571), _histogram.AxisBottom.Label, _digitLimit)

			Case GetButtonFive().Name
				_intField3 = 113
				Call PlotHelpers.EditTextLayout(0, 3, StringTable5.GetResourceId(62620), _histogram.AxisLeft.Ref.Label, _digitLimit)

			Case GetButtonEight().Name
				_intField3 = 114
				Call PlotHelpers.EditTextLayout(1, 3, StringTable5.GetResourceId(62675), _histogram.AxisRight.Ref.Label, _digitLimit)

			Case GetButton152().Name
				_intField3 = 115
				Call PlotHelpers.EditTextLayout(2, 3, StringTable5.GetResourceId(62732), _histogram.AxisTop.Ref.Label, _digitLimit)

			Case Button2A.Name
				_intField3 = 116
				Call PlotHelpers.EditTextLayout(3, 3, StringTable5.GetResourceId(62785), _histogram.AxisBottom.Ref.Label, _digitLimit)

			Case GetButtonNC62().Name
				_intField3 = 117
				Call PlotHelpers.EditTextLayout(2, 3, StringTable5.GetResourceId(62844), _histogram.Legend.Label, _digitLimit)

			Case GetButtonNC72().Name
				_intField3 = 118
				Call PlotHelpers.EditTextLayout(2, 3, StringTable5.GetResourceId(62887), _histogram.Legend.Label2, _digitLimit)

			Case GetButton4().Name
				_intField3 = 1
				' Each EditTextLine branch follows the same steps: get the button, let the editor
				' work on it with the target text, then store it back through the matching setter.
				' The setter's CType to ButtonNC throws if the variable no longer holds a
				' ButtonNC.
				Btn = GetButton4()
				Call PlotHelpers.EditTextLine(Btn, _histogram.Labs.TitleTop1, StringTable5.GetResourceId(62930), _digitLimit) 'Title
				SetButton4(CType(Btn, ButtonNC))

			Case GetButton8().Name
				_intField3 = 2
				Btn = GetButton8()
				Call PlotHelpers.EditTextLine(Btn, _histogram.Labs.TitleTop2, StringTable5.GetResourceId(62997), _digitLimit) 'Title
				SetButton8(CType(Btn, ButtonNC))

			Case GetButton10().Name
				_intField3 = 3
				Btn = GetButton10()
				Call PlotHelpers.EditTextLine(Btn, _histogram.Labs.TitleBottom1, StringTable5.GetResourceId(63064), _digitLimit) 'Title
				SetButton10(CType(Btn, ButtonNC))

			Case GetButton6().Name
				_intField3 = 4
				Btn = GetButton6()
				Call PlotHelpers.EditTextLine(Btn, _histogram.Labs.TitleBottom2, StringTable5.GetResourceId(63137), _digitLimit) 'Title
				SetButton6(CType(Btn, ButtonNC))

			Case GetNcButton6().Name
				_intField3 = 5
				Btn = GetNcButton6()
				Call PlotHelpers.EditTextLine(Btn, _histogram.Labs.TitleLeft1, StringTable5.GetResourceId(63210), _digitLimit) 'Title
				SetNcButton6(CType(Btn, ButtonNC))

			Case GetButton24().Name
				_intField3 = 6
				Btn = GetButton24()
				Call PlotHelpers.EditTextLine(Btn, _histogram.Labs.TitleLeft2, StringTable5.GetResourceId(63279), _digitLimit) 'Title
				SetButton24(CType(Btn, ButtonNC))

			Case GetNcButton4().Name
				_intField3 = 7
				Btn = GetNcButton4()
				Call PlotHelpers.EditTextLine(Btn, _histogram.Labs.TitleRight1, StringTable5.GetResourceId(63348), _digitLimit) 'Title
				SetNcButton4(CType(Btn, ButtonNC))

			Case GetNcButton2().Name
				_intField3 = 8
				Btn = GetNcButton2()
				Call PlotHelpers.EditTextLine(Btn, _histogram.Labs.TitleRight2, StringTable5.GetResourceId(63419), _digitLimit) 'Title
				SetNcButton2(CType(Btn, ButtonNC))

			Case GetButtonNC66().Name
				_intField3 = 9
				Btn = GetButtonNC66()
				Call PlotHelpers.EditTextLine(Btn, _histogram.Legend.Label, StringTable5.GetResourceId(63490), _digitLimit) 'Title
				SetButtonNC67(CType(Btn, ButtonNC))

			Case GetButtonNC76().Name
				_intField3 = 34
				Btn = GetButtonNC76()
				Call PlotHelpers.EditTextLine(Btn, _histogram.Legend.Label2, StringTable5.GetResourceId(63553), _digitLimit) 'Title
				SetButtonNC77(CType(Btn, ButtonNC))

			Case GetButtonSix().Name
				_intField3 = 10
				Btn = GetButtonSix()
				Call PlotHelpers.EditTextLine(Btn, _histogram.AxisLeft.Ref.Label, StringTable5.GetResourceId(63616), _digitLimit) 'Title
				SetButtonSix(CType(Btn, ButtonNC))

			Case GetButtonNine().Name
				_intField3 = 11
				Btn = GetButtonNine()
				Call PlotHelpers.EditTextLine(Btn, _histogram.AxisRight.Ref.Label, StringTable5.GetResourceId(63691), _digitLimit) 'Title
				SetButtonNine(CType(Btn, ButtonNC))

			Case GetButton162().Name
				_intField3 = 12
				Btn = GetButton162()
				Call PlotHelpers.EditTextLine(Btn, _histogram.AxisTop.Ref.Label, StringTable5.GetResourceId(63768), _digitLimit) 'Title
				SetButton16(CType(Btn, ButtonNC))

			Case Button3A.Name
				_intField3 = 13
				Btn = Button3A
				Call PlotHelpers.EditTextLine(Btn, _histogram.AxisBottom.Ref.Label, StringTable5.GetResourceId(63841), _digitLimit) 'Title
				Button3A = CType(Btn, ButtonNC)

			Case get_Button4().Name
				_intField3 = 14
				Btn = get_Button4()
				Call PlotHelpers.EditTextLine(Btn, _histogram.AxisLeft.Label, StringTable5.GetResourceId(63920), _digitLimit) 'Title
				set_Button4(CType(Btn, ButtonNC))

			Case get_Button2().Name
				_intField3 = 15
				Btn = get_Button2()
				Call PlotHelpers.EditTextLine(Btn, _histogram.AxisRight.Label, StringTable5.GetResourceId(63995), _digitLimit) 'Title
				set_Button2(CType(Btn, ButtonNC))

			Case Button8().Name
				_intField3 = 16
				Btn = Button8()
				Call PlotHelpers.EditTextLine(Btn, _histogram.AxisTop.Label, StringTable5.GetResourceId(64072), _digitLimit) 'Title
				Button8 = CType(Btn, ButtonNC)

			Case Button6().Name
				_intField3 = 17
				Btn = Button6()
				Call PlotHelpers.EditTextLine(Btn, _histogram.AxisBottom.Label, StringTable5.GetResourceId(64145), _digitLimit) 'Title
				Button6 = CType(Btn, ButtonNC)

			Case GetButton26().Name
				_intField3 = 22
				Btn = GetButton26()
				Call PlotHelpers.EditTextLine(Btn, _histogram.Legend.TLab(0).TxT, StringTable5.GetResourceId(64224), _digitLimit) 'Title
				SetButton26(CType(Btn, ButtonNC))

			Case GetButton45().Name
				_intField3 = 23
				' SelectedIndex is zero-based and -1 with no selection, so +1 turns it into an
				' index into _tLabIndexes. Slot 0 is read when nothing is picked. For example, the
				' second row gives SelectedIndex 1, so I = _tLabIndexes(2). The caption wraps
				' _binLabels(I) between two resource strings.
				I = _tLabIndexes(GetCheckedListBox1().SelectedIndex + 1)
				Btn = GetButton45()
				Call PlotHelpers.EditTextLine(Btn, _histogram.Legend.TLab(I).TxT, StringTable5.GetResourceId(64319) & _binLabels(I) & StringTable5.GetResourceId(64362), _digitLimit) 'Title
				SetButton45(CType(Btn, ButtonNC))

			Case GetButton14().Name
				_intField3 = 24
				Call PlotHelpers.EditTextLayout(2, 3, StringTable5.GetResourceId(64421), _histogram.Legend.TLab(0).TxT, _digitLimit)

			Case GetButton35().Name
				_intField3 = 25
				J = _tLabIndexes(GetCheckedListBox1().SelectedIndex + 1)
				' Same row-to-TLab mapping as the line-editor branch, but J is put into the layout
				' editor's caption, and that TLab's text is the target.
				Call PlotHelpers.EditTextLayout(2, 3, StringTable5.GetResourceId(64319) & _binLabels(J) & StringTable5.GetResourceId(64486), _histogram.Legend.TLab(J).TxT, _digitLimit)
			Case GetButton18().Name
				_intField3 = 26
				Btn = GetButton18()
				Call PlotHelpers.EditTextLine(Btn, _histogram.Legend.VLab(0).TxT, StringTable5.GetResourceId(64515), _digitLimit) 'Title
				SetButton18(CType(Btn, ButtonNC))

			Case GetButton62().Name
				_intField3 = 27
				' CheckedListBox12 rows map through _verticalLabelIndexes to a VLab index. Here
				' the caption shows the mapped number Num itself, not a bin label.
				Num = _verticalLabelIndexes(GetCheckedListBox12().SelectedIndex + 1)
				Btn = GetButton62()
				Call PlotHelpers.EditTextLine(Btn, _histogram.Legend.VLab(Num).TxT, StringTable5.GetResourceId(64606) & Num.ToString & StringTable5.GetResourceId(64643), _digitLimit) 'Title
				SetButton62(CType(Btn, ButtonNC))

			Case GetButton7().Name
				_intField3 = 28
				Call PlotHelpers.EditTextLayout(2, 3, StringTable5.GetResourceId(64700), _histogram.Legend.VLab(0).TxT, _digitLimit)

			Case GetButton52().Name
				_intField3 = 29
				' Vec1 holds the mapped VLab index for this branch only and is used both in the
				' caption and as the array index.
				Dim Vec1 = _verticalLabelIndexes(GetCheckedListBox12().SelectedIndex + 1)
				Call PlotHelpers.EditTextLayout(2, 3, StringTable5.GetResourceId(64606) & Vec1.ToString & StringTable5.GetResourceId(64761), _histogram.Legend.VLab(Vec1).TxT, _digitLimit)
			Case GetButton27().Name
				_intField3 = 37
				L = _tLabIndexes(GetCheckedListBox1().SelectedIndex + 1)
				Btn = GetButton27()
				' The TLab Title is edited here, not its TxT. The index again comes from the
				' CheckedListBox1 selection.
				Call PlotHelpers.EditTextLine(Btn, _histogram.Legend.TLab(L).Title, StringTable5.GetResourceId(64788), _digitLimit) 'Title
				SetButton27(CType(Btn, ButtonNC))

			Case GetButton1().Name
				_intField3 = 38
				J = _tLabIndexes(GetCheckedListBox1().SelectedIndex + 1)
				Call PlotHelpers.EditTextLayout(2, 3, StringTable5.GetResourceId(64881) & J.ToString & StringTable5.GetResourceId(64932), _histogram.Legend.TLab(J).Title, _digitLimit)
			Case GetButton42().Name
				_intField3 = 39
				' The VLab Title is edited through the CheckedListBox12 mapping, like the TLab
				' title branch above.
				K = _verticalLabelIndexes(GetCheckedListBox12().SelectedIndex + 1)
				Btn = GetButton42()
				Call PlotHelpers.EditTextLine(Btn, _histogram.Legend.VLab(K).Title, StringTable5.GetResourceId(64959), _digitLimit) 'Title
				SetButton42(CType(Btn, ButtonNC))

			Case GetButton3().Name
				_intField3 = 40
				Num = _verticalLabelIndexes(GetCheckedListBox12().SelectedIndex + 1)
				Call PlotHelpers.EditTextLayout(2, 3, StringTable5.GetResourceId(65052) & Num.ToString & StringTable5.GetResourceId(64932), _histogram.Legend.VLab(Num).Title, _digitLimit)
			Case GetButtonTen().Name
				_intField3 = 201
				Btn = GetButtonTen()
				' Line is loaded from the axis that owns the tick marks before each EditTickmarks
				' call. The sixth argument is 0 for the left and right axes and 1 for the top and
				' bottom axes.
				Line = _histogram.AxisLeft.Line
				Call PlotHelpers.EditTickmarks(0, Btn, Line, _histogram.AxisLeft.TickMajor, StringTable5.GetResourceId(65079), 0, _digitLimit)
				SetButtonTen(CType(Btn, ButtonNC))

			Case GetButtonThree().Name
				_intField3 = 202
				Btn = GetButtonThree()
				Line = _histogram.AxisLeft.Line
				Call PlotHelpers.EditTickmarks(0, Btn, Line, _histogram.AxisLeft.TickMinor, StringTable5.GetResourceId(65128), 0, _digitLimit)
				SetButtonThree(CType(Btn, ButtonNC))

			Case GetButtonSeven().Name
				_intField3 = 203
				Btn = GetButtonSeven()
				Line = _histogram.AxisRight.Line
				Call PlotHelpers.EditTickmarks(0, Btn, Line, _histogram.AxisRight.TickMajor, StringTable5.GetResourceId(65177), 0, _digitLimit)
				SetButtonSeven(CType(Btn, ButtonNC))

			Case GetButtonOne().Name
				_intField3 = 204
				Btn = GetButtonOne()
				Line = _histogram.AxisRight.Line
				Call PlotHelpers.EditTickmarks(0, Btn, Line, _histogram.AxisRight.TickMinor, StringTable5.GetResourceId(65228), 0, _digitLimit)
				SetButtonOne(CType(Btn, ButtonNC))

			Case Button1A.Name
				_intField3 = 205
				Btn = Button1A
				Line = _histogram.AxisTop.Line
				Call PlotHelpers.EditTickmarks(0, Btn, Line, _histogram.AxisTop.TickMajor, StringTable5.GetResourceId(65279), 1, _digitLimit)
				Button1A = CType(Btn, ButtonNC)

			Case GetButton13().Name
				_intField3 = 206
				Btn = GetButton13()
				Line = _histogram.AxisTop.Line
				Call PlotHelpers.EditTickmarks(0, Btn, Line, _histogram.AxisTop.TickMinor, StringTable5.GetResourceId(65326), 1, _digitLimit)
				SetButton13(CType(Btn, ButtonNC))

			Case Button4A.Name
				_intField3 = 207
				Btn = Button4A
				Line = _histogram.AxisBottom.Line
				Call PlotHelpers.EditTickmarks(0, Btn, Line, _histogram.AxisBottom.TickMajor, StringTable5.GetResourceId(65373), 1, _digitLimit)
				Button4A = CType(Btn, ButtonNC)

			Case GetButton122().Name
				_intField3 = 208
				Btn = GetButton122()
				Line = _histogram.AxisBottom.Line
				Call PlotHelpers.EditTickmarks(0, Btn, Line, _histogram.AxisBottom.TickMinor, StringTable5.GetResourceId(65426), 1, _digitLimit)
				SetButton122(CType(Btn, ButtonNC))

			' Two buttons share this branch and both record code 217. The dialog gets the top and
			' bottom axes, HP, and the _intField17/_intField19 pair.
			Case GetButton142().Name, GetButton11().Name
				_intField3 = 217
				Call HistogramLayout.ShowHistogramDialog(_histogram.AxisTop, _histogram.AxisBottom, _histogram.HP, _intField17, _intField19, StringTable5.GetResourceId(65479), _digitLimit)

			Case GetButtonFour().Name, GetButtonTwo().Name
				_intField3 = 218
				' Two buttons again share the branch. The left and right axes are scaled together,
				' along with the _intField18/_intField20 pair.
				Call PlotHelpers.EditAxisScale(_histogram.AxisLeft, _histogram.AxisRight, _intField18, _intField20, StringTable5.GetResourceId(65544), _digitLimit)

			Case Button9().Name
				_intField3 = 219
				' This branch and the next open the same Meta editor with the same caption. They
				' differ only in the code stored: 219 here, 220 below.
				Call PlotHelpers.EditAxisExtension(_histogram.Meta, StringTable5.GetResourceId(65609), _digitLimit)

			Case get_Button5().Name
				_intField3 = 220
				Call PlotHelpers.EditAxisExtension(_histogram.Meta, StringTable5.GetResourceId(65609), _digitLimit)

			Case get_ButtonSlot3().Name
				_intField3 = 314
				Call PlotHelpers.EditBorderBoxPlot(StringTable5.GetResourceId(65634), get_ButtonSlot3(), _histogram.BorderBoxHort, _digitLimit)

			Case get_ButtonSlot2().Name
				_intField3 = 316
				Call PlotHelpers.EditBorderDotPlot(StringTable5.GetResourceId(65665), get_ButtonSlot2(), _histogram.BorderDotHort, _digitLimit)

			Case get_ButtonSlot1().Name
				_intField3 = 321
				Btn = get_ButtonSlot1()
				' The comment being edited is the CheckedList2 row plus one. With no selection,
				' SelectedIndex -1 makes this Comments(0).
				Call PlotHelpers.EditTextLine(Btn, _histogram.Labs.Comments(GetCheckedList2().SelectedIndex + 1), StringTable5.GetResourceId(65696), _digitLimit) 'Title
				set_ButtonSlot1(CType(Btn, ButtonNC))

			Case GetButton16().Name
				_intField3 = 620
				' Symbols is deep-cloned before the estimation editor runs. If _intField16 comes
				' back as 0, the three fields return to 100, 1 and 0 and the snapshot is put back,
				' undoing any symbol edits.
				Sym = AppHelpers.DeepClone(_histogram.Symbols)
				Call PlotHelpers.EditEstimation(11, _intField13, _intField14, _currentIndex, _intField16, 0#, _digitLimit)
				If _intField16 = 0 Then
					_intField13 = 100
					_intField14 = 1
					_currentIndex = 0
					_histogram.Symbols = AppHelpers.DeepClone(Sym)
				Else
					' The loop runs only for K1 = 1, redrawing group 1's symbol into the image of
					' _splitButtonArray(1).
					For K1 = 1 To 1
						Call AxisTextDrawing.DrawSymbolByShape(3, _histogram.Symbols.Group(K1), _splitButtonArray(K1).Image)
					Next K1
				End If
			Case GetButton33().Name
				' Adding a line: the count goes up and the array grows with Preserve. For example,
				' NumLines 2 becomes 3, and Line(3) takes its style from Line(2). Its endpoints
				' are the reference min/max of the top and left axes, stored as strings.
				_histogram.NumLines = _histogram.NumLines + 1
				ReDim Preserve _histogram.Line(_histogram.NumLines)
				K = _histogram.NumLines
				_histogram.Line(K).Active = 1 'Show line as default
				_histogram.Line(K).X1 = CStr(_histogram.AxisTop.Ref.Minimum)
				_histogram.Line(K).X2 = CStr(_histogram.AxisTop.Ref.Maximum)
				_histogram.Line(K).Y1 = CStr(_histogram.AxisLeft.Ref.Minimum)
				_histogram.Line(K).Y2 = CStr(_histogram.AxisLeft.Ref.Maximum)
				_histogram.Line(K).Line = AppHelpers.DeepClone(_histogram.Line(_histogram.NumLines - 1).Line)
				' The old VLab entries are deep-copied aside first, because the ReDim below
				' reallocates without Preserve and would discard them.
				Num = _histogram.Legend.NumVLab
				ReDim VLab(Num)
				For I = 0 To _histogram.Legend.NumVLab
					VLab(I) = AppHelpers.DeepClone(_histogram.Legend.VLab(I))
				Next I
				' The new legend count keeps one entry per line plus the extras. For example,
				' after growing to 3 lines with 2 extras, NumVLab is 5, which means indexes 0–5.
				_histogram.Legend.NumVLab = _histogram.NumLines + _histogram.NumExtraLines 'Add one more vert label to legend
				ReDim _histogram.Legend.VLab(_histogram.Legend.NumVLab)
				Low = 0
				' Entries before index NumLines are copied back unchanged. Index NumLines, the new
				' line's entry, is filled fresh by ConfigureLegendGroup. With NumLines 3, entries
				' 0–2 are copied and 3 is new.
				For Vec = 0 To _histogram.NumLines
					If Vec >= _histogram.NumLines Then
						Call PlotHelpers.ConfigureLegendGroup(3, _histogram.NumLines, _histogram.Legend.VLab(Vec))
					Else
						_histogram.Legend.VLab(Vec) = AppHelpers.DeepClone(VLab(Vec))
					End If
					Low = Low + 1
				Next Vec
				'Extra legend entrie at end
				For Vec = 1 To _histogram.NumExtraLines
					_histogram.Legend.VLab(Vec + _histogram.NumLines) = AppHelpers.DeepClone(VLab(Vec + _histogram.NumLines - 1))
				Next Vec
				' Both lists are rebuilt and given NumLines - 1, the zero-based position of the
				' last line.
				PopulateLinesList(_histogram.NumLines - 1)
				FillLineList(_histogram.NumLines - 1)
			Case GetButton23().Name
				' Deleting needs a selection (Vec >= 1) and more than one line. The same Vec is
				' removed from both Line and the legend's VLab, so each line keeps its legend
				' entry.
				Vec = GetCheckedList1().SelectedIndex + 1
				If _histogram.NumLines > 1 And Vec >= 1 Then
					Call AxisTextDrawing.RemoveAt(_histogram.NumLines, Vec, _histogram.Line)
					Call AxisTextDrawing.RemoveAt(_histogram.Legend.NumVLab, Vec, _histogram.Legend.VLab)
					PopulateLinesList(_histogram.NumLines - 1)
					FillLineList(_histogram.NumLines - 1)
				End If
			Case GetButton55().Name
				' Adding a comment: the previous comment is deep-cloned so its other settings
				' carry over. Then visibility, shifts, rotation and locations are reset. For
				' example, going from 3 to 4 comments gives a text ending in "4".
				_histogram.Labs.NumComments = _histogram.Labs.NumComments + 1
				ReDim Preserve _histogram.Labs.Comments(_histogram.Labs.NumComments)
				_histogram.Labs.Comments(_histogram.Labs.NumComments) = AppHelpers.DeepClone(_histogram.Labs.Comments(_histogram.Labs.NumComments - 1))
				Vec = _histogram.Labs.NumComments
				_histogram.Labs.Comments(Vec).Active = 1
				_histogram.Labs.Comments(Vec).ShiftV = 0
				_histogram.Labs.Comments(Vec).ShiftH = 0
				_histogram.Labs.Comments(Vec).Rotation = 0
				_histogram.Labs.Comments(Vec).LocationV = ""
				_histogram.Labs.Comments(Vec).LocationH = ""
				_histogram.Labs.Comments(Vec).Text = StringTable5.GetResourceId(65749) & _histogram.Labs.NumComments.ToString
				FillCommentList(_histogram.Labs.NumComments - 1)
			Case GetButton43().Name
				' Deleting needs a selection and more than one comment. The list is refilled with
				' Vec - 1, the zero-based row of the removed comment.
				Vec = GetCheckedList2().SelectedIndex + 1
				If _histogram.Labs.NumComments > 1 And Vec >= 1 Then
					Call AxisTextDrawing.RemoveAt(_histogram.Labs.NumComments, Vec, _histogram.Labs.Comments)
					FillCommentList(Vec - 1)
				End If
			Case GetButton22().Name
				' Positions 0 (no row selected) and 1 (the first row) cannot move up. Exit Sub
				' leaves before the OK check, so no redraw happens.
				Vec = GetCheckedListBox13().SelectedIndex + 1
				Select Case Vec
					Case 0, 1 'Bottom Line can't be moved
						OK = False 'Default = True: False to inhibit further processing
						Exit Sub
					Case Else
						' Moving up swaps GroupOrder(Vec) with the slot above, then OnIndexChanged
						' gets the new zero-based row. For example, row 3 gives SelectedIndex 2
						' and Vec 3, so slots 3 and 2 are swapped and OnIndexChanged(1) is called.
						Call SpecialFunctions.SwapIntValues(_histogram.Legend.GroupOrder(Vec), _histogram.Legend.GroupOrder(Vec - 1))
						OnIndexChanged(Vec - 2)
				End Select
			Case GetButton17().Name
				Num = _histogram.NumSyms
				Vec = GetCheckedListBox13().SelectedIndex + 1
				' Only Vec equal to NumSyms, the last row, is blocked. For example, NumSyms 4 with
				' row 3 gives Vec 3, so slots 3 and 4 are swapped and OnIndexChanged(3) is called.
				' With no selection Vec is 0, which falls through to Case Else unless NumSyms is
				' 0.
				Select Case Vec
					Case Num
						OK = False 'Default = True: False to inhibit further processing
						Exit Sub
					Case Else
						Call SpecialFunctions.SwapIntValues(_histogram.Legend.GroupOrder(Vec), _histogram.Legend.GroupOrder(Vec + 1))
						OnIndexChanged(Vec)
				End Select
			Case get_ButtonSlot5().Name
				Lst = get_ListBoxSlot1()
				' Each reorder branch gets the list box, lets ReorderListBoxItems act on it with
				' an action code, an item count and the order array, and stores it back. The codes
				' 0/1 appear in every pair, and 2/3 only for the main Order list.
				Call PlotHelpers.ReorderListBoxItems(0, 1, _histogram.BorderOrderHort, Lst, OK)
				set_ListBoxSlot1(Lst)
			Case get_ButtonSlot4().Name
				Lst = get_ListBoxSlot1()
				Call PlotHelpers.ReorderListBoxItems(1, 1, _histogram.BorderOrderHort, Lst, OK)
				set_ListBoxSlot1(Lst)

			Case GetButton02().Name
				Lst = GetListBox12()
				' The count passed for the legend entry order is _binWidth, while the border order
				' uses the literal 1.
				Call PlotHelpers.ReorderListBoxItems(0, _binWidth, _histogram.Legend.EntryOrder, Lst, OK)
				SetListBox12(Lst)
			Case GetButton01().Name
				Lst = GetListBox12()
				Call PlotHelpers.ReorderListBoxItems(1, _binWidth, _histogram.Legend.EntryOrder, Lst, OK)
				SetListBox12(Lst)

			Case GetButton44().Name
				Lst = GetListBox1()
				Call PlotHelpers.ReorderListBoxItems(0, _histogram.NumOrder, _histogram.Order, Lst, OK)
				SetListBox1(Lst)
			Case GetButton34().Name
				Lst = GetListBox1()
				Call PlotHelpers.ReorderListBoxItems(1, _histogram.NumOrder, _histogram.Order, Lst, OK)
				SetListBox1(Lst)
			Case GetButton25().Name
				Lst = GetListBox1()
				Call PlotHelpers.ReorderListBoxItems(2, _histogram.NumOrder, _histogram.Order, Lst, OK)
				SetListBox1(Lst)
			Case GetButton19().Name
				Lst = GetListBox1()
				Call PlotHelpers.ReorderListBoxItems(3, _histogram.NumOrder, _histogram.Order, Lst, OK)
				SetListBox1(Lst)
			Case GetButton5().Name

				' This branch only sets ExpressionChanged. _intField3 keeps whatever value the
				' previous click left, and the background work still starts.
				ExpressionChanged = 1
			Case Else 'No pick
				' An unmatched button clears the code. OK stays True, so StartBackgroundWork still
				' runs.
				_intField3 = 0
		End Select
		If Not OK Then
			Exit Sub
		End If
		' Every branch that did not exit early ends here, including the add, delete and reorder
		' branches that never set _intField3.
		Call StartBackgroundWork()

	End Sub
End Class
End Namespace
