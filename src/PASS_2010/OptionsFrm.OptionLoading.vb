' Loads the current option values from the shared Charting globals into this dialog's controls,
' keeps each value in a shadow field, and wires the change handlers. LoadOptions drives this
' through the Init helpers. Each helper attaches its handler only while _hasPendingChanges is
' false, puts the value into its control, and writes the value to the ByRef shadow field it is
' given. OnSpinValueChanged later copies spin-box edits into those same fields and refreshes the
' two decimal-place labels. OK and Cancel set _dialogCancelled before closing the form.
Option Strict Off
Option Explicit On
Imports Controls

Namespace PASS_2010
Partial Public NotInheritable Class OptionsFrm
	Inherits System.Windows.Forms.Form
	
	#Region "Variable declarations"
	
	'Variables that shadow the variables corresponding to the local options.
	
	'-----------------------------------------------------
	
	'-----------------------------------------------------
	
	#End Region
	
	
	#Region "Form event procedures"
	
	Private Sub OnSpinValueChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		' The handler does nothing while _hasPendingChanges is false, which is the state in which
		' the Init helpers attach it, so values set on the spin boxes during loading reach the
		' shadow fields only through the helpers' ByRef parameter.
		If Not _hasPendingChanges Then Exit Sub
		' The spin box is found by comparing Name with each known box in turn, and a sender that
		' matches none changes nothing.
		Dim senderName As String = CType(eventSender, SpinBoxNC).Name
		If senderName = SpinBox4.Name Then
			EnableCache = CInt(SpinBox4.Value)
		ElseIf senderName = SpinBox3.Name Then 
			ThumbnailSize = CInt(SpinBox3.Value)
		ElseIf senderName = SpinBox5.Name Then 
			WindowWidth = CInt(SpinBox5.Value)
		ElseIf senderName = SpinBox6.Name Then 
			WindowHeight = CInt(SpinBox6.Value)
		ElseIf senderName = SpinBox2.Name Then 
			DecimalDigits = CInt(SpinBox2.Value)
			' The label text is rebuilt from the new digit count, so it follows the spin box as it
			' changes.
			Label9.Text = Charting.StringTable5.GetResourceId(78150) & FormatDecimalPlaces(DecimalDigits)
		ElseIf senderName = LimitSpinBox.Name Then 
			Precision = CInt(LimitSpinBox.Value)
			Label10.Text = Charting.StringTable5.GetResourceId(78150) & FormatDecimalPlaces(Precision)
		ElseIf senderName = SpinBox1.Name Then 
			ScaleFactor = CDbl(SpinBox1.Value)
		End If
	End Sub
	
	Private Function FormatDecimalPlaces(ByVal bd As Integer) As String
		' For bd = 3 this formats Math.Pow(10, 3) = 1000 with the resource prefix followed by
		' three copies of resource 1949. For bd = -2 it formats 0.01, and Abs still gives two
		' copies.
		FormatDecimalPlaces = Format(Math.Pow(10, bd), Charting.StringTable5.GetResourceId(88037) & StrDup(System.Math.Abs(bd), Charting.StringTable5.GetResourceId(1949)))
		
	End Function
	
	Private Sub OnOkClicked(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button2.Click
		' The OK button (Button2): clearing the flag makes the closing save the settings, which
		' Cancel (Button1) and the close box leave as they were.
		_dialogCancelled = False
		Me.Close()
	End Sub
	
	Private Sub OnCancelClicked(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button1.Click
		
		' The flag is set before Close because closing runs at once and reads the flag.
		_dialogCancelled = True
		Me.Close()
	End Sub
	
	
	Private Sub InitCheckBoxWithPanel(ByRef checkThis As System.Windows.Forms.CheckBox, ByRef frameForThis As System.Windows.Forms.Panel, ByVal this As Integer, ByRef savethis As Integer)
		' The handler is attached before Checked is assigned, so the assignment below raises
		' CheckedChanged whenever it changes the box's state.
		If Not _hasPendingChanges Then
			AddHandler checkThis.CheckedChanged, AddressOf HandleCheckBoxClick
		End If
		savethis = this
		' Only 0 means off. Any other value, negative ones included, checks the box and enables
		' its panel.
		Select Case savethis
			Case 0
				checkThis.Checked = False
				frameForThis.Enabled = False
			Case Else
				checkThis.Checked = True
				frameForThis.Enabled = True
		End Select
	End Sub
	'Sub used to change the status of a checkbox.
	
	Private Sub InitCheckBox(ByRef checkThis As System.Windows.Forms.CheckBox, ByVal this As Integer, ByRef savethis As Integer)
		If Not _hasPendingChanges Then
			AddHandler checkThis.CheckedChanged, AddressOf HandleCheckBoxClick
		End If
		savethis = this
		Select Case savethis
			Case 0
				checkThis.Checked = False
			Case Else
				checkThis.Checked = True
		End Select
	End Sub
	'Sub used to change the status of a checkbox.
	
	Private Sub InitComboBox(ByRef comboBoxThis As ComboBoxNC, ByVal addThis As String, ByVal selectThis As Integer, ByRef atCheckThis As Integer)
		If Not _hasPendingChanges Then
			AddHandler comboBoxThis.SelectedIndexChanged, AddressOf HandleComboChanged
		End If
		' The list is filled before SelectedIndex is set, so the index refers to the newly loaded
		' items.
		Charting.AppHelpers.LoadComboFromKey(comboBoxThis, addThis)
		comboBoxThis.SelectedIndex = selectThis
		' The shadow field keeps the index exactly as it was passed, not a value read back from
		' the control.
		atCheckThis = selectThis
	End Sub
	
	Private Sub InitSpinBoxFloat(ByRef spinBoxThis As SpinBoxNC, ByVal this As Single, ByRef saveThis As Single)
		If Not _hasPendingChanges Then
			AddHandler spinBoxThis.ValueChanged, AddressOf OnSpinValueChanged
		End If
		' Out-of-range values are clamped to the control's limits. With Minimum 1, Maximum 10 and
		' this = 15, Value becomes 10.
		Select Case this
			Case Is < spinBoxThis.Minimum
				spinBoxThis.Value = spinBoxThis.Minimum
			Case Is > spinBoxThis.Maximum
				spinBoxThis.Value = spinBoxThis.Maximum
			Case Else
				spinBoxThis.Value = this
		End Select
		' The value is read back from the control, so the shadow field holds the clamped number,
		' 10 in the example above, and not the stored one.
		saveThis = spinBoxThis.Value
	End Sub
	Private Sub InitSpinBoxDouble(ByRef spinBoxThis As SpinBoxNC, ByVal this As Double, ByRef saveThis As Double)
		If Not _hasPendingChanges Then
			AddHandler spinBoxThis.ValueChanged, AddressOf OnSpinValueChanged
		End If
		Select Case this
			Case Is < spinBoxThis.Minimum
				spinBoxThis.Value = spinBoxThis.Minimum
			Case Is > spinBoxThis.Maximum
				spinBoxThis.Value = spinBoxThis.Maximum
			Case Else
				spinBoxThis.Value = this
		End Select
		saveThis = spinBoxThis.Value
	End Sub
	
	Private Sub InitSpinBoxInt(ByRef spinBoxThis As SpinBoxNC, ByVal this As Integer, ByRef savethis As Integer)
		If Not _hasPendingChanges Then
			AddHandler spinBoxThis.ValueChanged, AddressOf OnSpinValueChanged
		End If
		Select Case this
			Case Is < spinBoxThis.Minimum
				spinBoxThis.Value = spinBoxThis.Minimum
			Case Is > spinBoxThis.Maximum
				spinBoxThis.Value = spinBoxThis.Maximum
			Case Else
				spinBoxThis.Value = this
		End Select
		savethis = spinBoxThis.Value
	End Sub
	
	Private Sub InitTextBox(ByVal whichHandler As Integer, ByRef textBoxthis As TextBoxNC, ByVal this As String, ByRef savethis As String)
		If Not _hasPendingChanges Then
			' 0 hooks Leave and 1 hooks TextChanged. Any other number attaches no handler.
			Select Case whichHandler
				Case 0
					AddHandler textBoxthis.Leave, AddressOf HandleTextModified
				Case 1
					AddHandler textBoxthis.TextChanged, AddressOf HandleTextModified
			End Select
		End If
		' With a TextChanged hook, this assignment raises the event as soon as the text differs.
		textBoxthis.Text = this
		savethis = this
	End Sub
	
	Private Sub SetLabelText(ByRef labelThis As System.Windows.Forms.Label, ByVal this As String, ByRef savethis As String)
		' An ampersand in a folder's path is doubled, as the label would take it for a mnemonic.
		labelThis.Text = Replace(this, "&", "&&")
		' The shadow field keeps the unescaped path. Where a literal "" is passed, VB passes a
		' temporary copy and the value is thrown away.
		savethis = this
	End Sub
	
	Private Sub LoadOptions()
		Dim sComboText As String
		
		AttachButtonClick(OkButton)
		DefaultPath = Charting.AppGlobals.FontStyleName
		
		' Each call copies a global into a check box and its shadow field. The shadow names do not
		' follow the box names, so they must stay in the pairs shown.
		InitCheckBox(ShowCheckBox, Charting.AppGlobals.ColumnWidth, LogLevel)
		InitCheckBox(EnableCheckBox, Charting.AppGlobals.PageWidth, RetryLimit)
		InitCheckBox(LogCheckBox, Charting.AppGlobals.MarginRight, TimeoutSeconds)
		InitCheckBox(ApplyCheckBox, Charting.AppGlobals.MarginBottom, BufferSize)
		InitCheckBox(AutoSaveCheckBox, Charting.AppGlobals.PageHeight, MaxConnections)
		InitCheckBox(CheckBox1, Charting.AppGlobals.WindowIndex, IdleTimeout)
		InitCheckBox(CheckBox2, Charting.AppGlobals.StatusCode, RefreshInterval)
		
		sComboText = Charting.StringTable5.GetResourceId(88042)
		
		InitComboBox(ComboBox1, sComboText, CInt(Charting.AppGlobals.TimeStamp), ExpiryDays)
		InitTextBox(1, NameTextBox, Charting.AppGlobals.FontName, CachePath)
		InitSpinBoxInt(SpinBox4, Charting.StatTransferBridge.InitialColumnCapacity, EnableCache)
		InitSpinBoxInt(SpinBox3, Charting.StatTransferBridge.InitialRowCapacity, ThumbnailSize)
		InitSpinBoxInt(SpinBox5, Charting.StatTransferBridge.MinimumColumnCount, WindowWidth)
		InitSpinBoxInt(SpinBox6, Charting.StatTransferBridge.MinimumRowCount, WindowHeight)
		InitSpinBoxInt(SpinBox2, Charting.AppGlobals.MinIndex, DecimalDigits)
		' This must follow InitSpinBoxInt, because it reads DecimalDigits after that call has
		' clamped it.
		SetLabelText(Label9, Charting.StringTable5.GetResourceId(78150) & FormatDecimalPlaces(DecimalDigits), "")
		InitSpinBoxInt(LimitSpinBox, Charting.AppGlobals.MaxIndex, Precision)
		SetLabelText(Label10, Charting.StringTable5.GetResourceId(78150) & FormatDecimalPlaces(Precision), "")
		InitSpinBoxDouble(SpinBox1, Charting.AppGlobals.RowHeight, ScaleFactor)
		
		FontChoice = Charting.AppGlobals.ImportSettings
		ColorChoice = Charting.AppGlobals.ExportFormatSettings
		
		' Every branch sets all three buttons of the group explicitly. Right selects RadioButton1,
		' Left selects OptionRadioButton, and any other value selects AltRadioButton.
		Select Case FontChoice
			Case Charting.ReportWriter.PageSizeKind.Right
				OptionRadioButton.Checked = False
				AltRadioButton.Checked = False
				RadioButton1.Checked = True
			Case Charting.ReportWriter.PageSizeKind.Left
				OptionRadioButton.Checked = True
				AltRadioButton.Checked = False
				RadioButton1.Checked = False
			Case Else
				OptionRadioButton.Checked = False
				AltRadioButton.Checked = True
				RadioButton1.Checked = False
		End Select
		
		' Landscape selects RadioButton2, and every other value selects RadioButton3.
		Select Case ColorChoice
			Case Charting.ReportWriter.Orientation2.Landscape
				RadioButton3.Checked = False
				RadioButton2.Checked = True
			Case Else
				RadioButton3.Checked = True
				RadioButton2.Checked = False
		End Select
		
		SetLabelText(UserDataDirectoryLabel, Charting.AppGlobals.ColorSettings.MacroFolder, BackupPath)
		SetLabelText(TempDirectoryLabel, Charting.AppGlobals.OutputPath, ExportPath)
		SetLabelText(InstallDirectoryLabel, Charting.AppGlobals.CodePrefix, "")
		
		AttachButtonClick(ChangeUserDataDirButton)
		AttachButtonClick(ChangeTempDataDirButton)
		
		' The radio handlers are attached only after the buttons have been set, so the initial
		' selection above does not reach them.
		If Not _hasPendingChanges Then
			AddHandler AltRadioButton.CheckedChanged, AddressOf HandleGroupOneChanged
			AddHandler OptionRadioButton.CheckedChanged, AddressOf HandleGroupOneChanged
			AddHandler RadioButton1.CheckedChanged, AddressOf HandleGroupOneChanged
			AddHandler RadioButton3.CheckedChanged, AddressOf HandleGroupTwoChanged
			AddHandler RadioButton2.CheckedChanged, AddressOf HandleGroupTwoChanged
		End If
	End Sub
#End Region
End Class
End Namespace
