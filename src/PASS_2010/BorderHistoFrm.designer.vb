Namespace PASS_2010
Partial Class BorderHistoFrm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PanelFormBack = New Global.Controls.PanelFormBack
        Me.LayoutSplitter = New System.Windows.Forms.SplitContainer
        Me.PanelBlueBorder = New Global.Controls.PanelBlueBorder
        Me.PanelNc1 = New Global.Controls.PanelNC
        Me.PanelNc2 = New Global.Controls.PanelNC
        Me.PanelNc3 = New Global.Controls.PanelNC
        Me.ComboBoxNc3 = New Global.Controls.ComboBoxNC
        Me.ComboBoxNc2 = New Global.Controls.ComboBoxNC
        Me.LabelNc9 = New Global.Controls.LabelNC
        Me.LabelNc7 = New Global.Controls.LabelNC
        Me.CheckBoxNc1 = New Global.Controls.CheckBoxNC
        Me.ComboBoxNc1 = New Global.Controls.ComboBoxNC
        Me.CheckBoxNc2 = New Global.Controls.CheckBoxNC
        Me.PanelNc5 = New Global.Controls.PanelNC
        Me.LineColorCheckBox = New Global.Controls.CheckBoxNC
        Me.SplitButton1 = New Global.Controls.SplitButton
        Me.PanelNc9 = New Global.Controls.PanelNC
        Me.CheckBoxNc5 = New Global.Controls.CheckBoxNC
        Me.PanelNc10 = New Global.Controls.PanelNC
        Me.SplitButton4 = New Global.Controls.SplitButton
        Me.LabelNc6 = New Global.Controls.LabelNC
        Me.SpinBoxNc5 = New Global.Controls.SpinBoxNC
        Me.LabelNc3 = New Global.Controls.LabelNC
        Me.HeadingUnderline1 = New Global.Controls.HeadingUnderline
        Me.PanelNc4 = New Global.Controls.PanelNC
        Me.FrameBaseCheckBox = New Global.Controls.CheckBoxNC
        Me.PanelNc6 = New Global.Controls.PanelNC
        Me.SplitButton2 = New Global.Controls.SplitButton
        Me.LabelNc4 = New Global.Controls.LabelNC
        Me.SpinBoxNc3 = New Global.Controls.SpinBoxNC
        Me.CheckBoxNc3 = New Global.Controls.CheckBoxNC
        Me.PanelNc7 = New Global.Controls.PanelNC
        Me.SplitButton3 = New Global.Controls.SplitButton
        Me.CheckBoxNc4 = New Global.Controls.CheckBoxNC
        Me.HeadingUnderline2 = New Global.Controls.HeadingUnderline
        Me.PanelNc11 = New Global.Controls.PanelNC
        Me.CaptionLabel = New Global.Controls.LabelNC
        Me.ComboBoxNc4 = New Global.Controls.ComboBoxNC
        Me.SpinBoxNc1 = New Global.Controls.SpinBoxNC
        Me.LabelNc8 = New Global.Controls.LabelNC
        Me.LabelNc1 = New Global.Controls.LabelNC
        Me.SpinBoxNc2 = New Global.Controls.SpinBoxNC
        Me.LabelNc2 = New Global.Controls.LabelNC
        Me.HeadingUnderline3 = New Global.Controls.HeadingUnderline
        Me.LabelNc5 = New Global.Controls.LabelNC
        Me.SpinBoxNc4 = New Global.Controls.SpinBoxNC
        Me.BlueBorderPanel = New Global.Controls.PanelBlueBorder
        Me.BorderPanel = New Global.Controls.PanelNC
        Me.NotesTextBox = New System.Windows.Forms.RichTextBox
        Me.PanelNc8 = New Global.Controls.PanelNC
        Me.ButtonNc1 = New Global.Controls.ButtonNC
        Me.ButtonNc2 = New Global.Controls.ButtonNC
        Me.PanelFormBack.SuspendLayout()
        Me.LayoutSplitter.Panel1.SuspendLayout()
        Me.LayoutSplitter.Panel2.SuspendLayout()
        Me.LayoutSplitter.SuspendLayout()
        Me.PanelBlueBorder.SuspendLayout()
        Me.PanelNc1.SuspendLayout()
        Me.PanelNc2.SuspendLayout()
        Me.PanelNc3.SuspendLayout()
        Me.PanelNc5.SuspendLayout()
        Me.PanelNc9.SuspendLayout()
        Me.PanelNc10.SuspendLayout()
        CType(Me.SpinBoxNc5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelNc4.SuspendLayout()
        Me.PanelNc6.SuspendLayout()
        CType(Me.SpinBoxNc3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelNc7.SuspendLayout()
        Me.PanelNc11.SuspendLayout()
        CType(Me.SpinBoxNc1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpinBoxNc2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpinBoxNc4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BlueBorderPanel.SuspendLayout()
        Me.BorderPanel.SuspendLayout()
        Me.PanelNc8.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelFormBack
        '
        Me.PanelFormBack.Controls.Add(Me.LayoutSplitter)
        Me.PanelFormBack.Controls.Add(Me.PanelNc8)
        Me.PanelFormBack.Location = New System.Drawing.Point(0, 0)
        Me.PanelFormBack.Name = "Panel1"
        Me.PanelFormBack.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.PanelFormBack.Size = New System.Drawing.Size(686, 556)
        Me.PanelFormBack.TabIndex = 0
        '
        'LayoutSplitter
        '
        Me.LayoutSplitter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutSplitter.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.LayoutSplitter.Location = New System.Drawing.Point(5, 5)
        Me.LayoutSplitter.Name = "FillListSplitContainer"
        '
        'LayoutSplitter.Panel1
        '
        Me.LayoutSplitter.Panel1.AutoScroll = True
        Me.LayoutSplitter.Panel1.Controls.Add(Me.PanelBlueBorder)
        Me.LayoutSplitter.Panel1MinSize = 0
        '
        'LayoutSplitter.Panel2
        '
        Me.LayoutSplitter.Panel2.Controls.Add(Me.BlueBorderPanel)
        Me.LayoutSplitter.Panel2MinSize = 0
        Me.LayoutSplitter.Size = New System.Drawing.Size(676, 506)
        Me.LayoutSplitter.SplitterDistance = 467
        Me.LayoutSplitter.SplitterWidth = 5
        Me.LayoutSplitter.TabIndex = 0
        Me.LayoutSplitter.TabStop = False
        '
        'PanelBlueBorder
        '
        Me.PanelBlueBorder.Controls.Add(Me.PanelNc1)
        Me.PanelBlueBorder.Location = New System.Drawing.Point(0, 0)
        Me.PanelBlueBorder.Name = "Panel2"
        Me.PanelBlueBorder.Padding = New System.Windows.Forms.Padding(1)
        Me.PanelBlueBorder.Size = New System.Drawing.Size(467, 506)
        Me.PanelBlueBorder.TabIndex = 2
        '
        'PanelNc1
        '
        Me.PanelNc1.AutoScroll = True
        Me.PanelNc1.BackColor = System.Drawing.Color.White
        Me.PanelNc1.Controls.Add(Me.PanelNc2)
        Me.PanelNc1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelNc1.Location = New System.Drawing.Point(1, 1)
        Me.PanelNc1.Name = "Panel3"
        Me.PanelNc1.Size = New System.Drawing.Size(465, 504)
        Me.PanelNc1.TabIndex = 1
        '
        'PanelNc2
        '
        Me.PanelNc2.AutoScroll = True
        Me.PanelNc2.Controls.Add(Me.PanelNc3)
        Me.PanelNc2.Controls.Add(Me.PanelNc4)
        Me.PanelNc2.Controls.Add(Me.PanelNc11)
        Me.PanelNc2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelNc2.Location = New System.Drawing.Point(0, 0)
        Me.PanelNc2.Name = "Panel4"
        Me.PanelNc2.Padding = New System.Windows.Forms.Padding(15, 20, 15, 0)
        Me.PanelNc2.Size = New System.Drawing.Size(465, 504)
        Me.PanelNc2.TabIndex = 0
        '
        'PanelNc3
        '
        Me.PanelNc3.Controls.Add(Me.ComboBoxNc3)
        Me.PanelNc3.Controls.Add(Me.ComboBoxNc2)
        Me.PanelNc3.Controls.Add(Me.LabelNc9)
        Me.PanelNc3.Controls.Add(Me.LabelNc7)
        Me.PanelNc3.Controls.Add(Me.CheckBoxNc1)
        Me.PanelNc3.Controls.Add(Me.ComboBoxNc1)
        Me.PanelNc3.Controls.Add(Me.CheckBoxNc2)
        Me.PanelNc3.Controls.Add(Me.PanelNc5)
        Me.PanelNc3.Controls.Add(Me.PanelNc9)
        Me.PanelNc3.Controls.Add(Me.LabelNc3)
        Me.PanelNc3.Controls.Add(Me.HeadingUnderline1)
        Me.PanelNc3.Location = New System.Drawing.Point(10, 265)
        Me.PanelNc3.Name = "Panel10"
        Me.PanelNc3.Size = New System.Drawing.Size(431, 213)
        Me.PanelNc3.TabIndex = 3
        '
        'ComboBoxNc3
        '
        Me.ComboBoxNc3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxNc3.FormattingEnabled = True
        Me.ComboBoxNc3.Items.AddRange(New Object() {"Color(s)", "Color1", "Color2", "Color3", "Fill(s)", "Fill1", "Fill(s2)", "Frame", "Gain", "Line(s1)", "Line1", "Line(s2)", "Symbol(s2)", "Thickness(s1)", "Thickness1", "Thickness(s2)", "Transparency(s1)", "Transparency(s2)"})
        Me.ComboBoxNc3.Location = New System.Drawing.Point(88, 97)
        Me.ComboBoxNc3.Margin = New System.Windows.Forms.Padding(5)
        Me.ComboBoxNc3.Name = "cbxHiddenSet"
        Me.ComboBoxNc3.Size = New System.Drawing.Size(140, 24)
        Me.ComboBoxNc3.TabIndex = 6
        Me.ComboBoxNc3.Tag = "Line1"
        '
        'ComboBoxNc2
        '
        Me.ComboBoxNc2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxNc2.FormattingEnabled = True
        Me.ComboBoxNc2.Items.AddRange(New Object() {"Color(s)", "Color1", "Color2", "Color3", "Fill(s)", "Fill1", "Fill(s2)", "Frame", "Gain", "Line(s1)", "Line1", "Line(s2)", "Symbol(s2)", "Thickness(s1)", "Thickness1", "Thickness(s2)", "Transparency(s1)", "Transparency(s2)"})
        Me.ComboBoxNc2.Location = New System.Drawing.Point(88, 31)
        Me.ComboBoxNc2.Margin = New System.Windows.Forms.Padding(5)
        Me.ComboBoxNc2.Name = "cbxHiddenSetValue"
        Me.ComboBoxNc2.Size = New System.Drawing.Size(80, 24)
        Me.ComboBoxNc2.TabIndex = 2
        Me.ComboBoxNc2.Tag = "Line1"
        '
        'LabelNc9
        '
        Me.LabelNc9.AutoSize = True
        Me.LabelNc9.Location = New System.Drawing.Point(5, 34)
        Me.LabelNc9.Margin = New System.Windows.Forms.Padding(5)
        Me.LabelNc9.Name = "lbHiddenSet"
        Me.LabelNc9.Size = New System.Drawing.Size(53, 16)
        Me.LabelNc9.TabIndex = 1
        Me.LabelNc9.Text = "Symbol"
        '
        'LabelNc7
        '
        Me.LabelNc7.AutoSize = True
        Me.LabelNc7.Location = New System.Drawing.Point(5, 100)
        Me.LabelNc7.Margin = New System.Windows.Forms.Padding(5)
        Me.LabelNc7.Name = "lbHiddenSetValue"
        Me.LabelNc7.Size = New System.Drawing.Size(72, 16)
        Me.LabelNc7.TabIndex = 5
        Me.LabelNc7.Text = "Replace (R)"
        '
        'CheckBoxNc1
        '
        Me.CheckBoxNc1.AutoSize = True
        Me.CheckBoxNc1.Location = New System.Drawing.Point(8, 141)
        Me.CheckBoxNc1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CheckBoxNc1.Name = "ckbVariance"
        Me.CheckBoxNc1.Size = New System.Drawing.Size(46, 20)
        Me.CheckBoxNc1.TabIndex = 7
        Me.CheckBoxNc1.Tag = "Variance(V)"
        Me.CheckBoxNc1.Text = "Vary"
        Me.CheckBoxNc1.UseVisualStyleBackColor = True
        '
        'ComboBoxNc1
        '
        Me.ComboBoxNc1.FormattingEnabled = True
        Me.ComboBoxNc1.Items.AddRange(New Object() {"Color(s)", "Color1", "Color2", "Color3", "Fill(s)", "Fill1", "Fill(s2)", "Frame", "Gain", "Line(s1)", "Line1", "Line(s2)", "Symbol(s2)", "Thickness(s1)", "Thickness1", "Thickness(s2)", "Transparency(s1)", "Transparency(s2)"})
        Me.ComboBoxNc1.Location = New System.Drawing.Point(88, 64)
        Me.ComboBoxNc1.Margin = New System.Windows.Forms.Padding(5)
        Me.ComboBoxNc1.Name = "cbxPosition"
        Me.ComboBoxNc1.Size = New System.Drawing.Size(88, 24)
        Me.ComboBoxNc1.TabIndex = 4
        Me.ComboBoxNc1.Tag = "Color(s)"
        '
        'CheckBoxNc2
        '
        Me.CheckBoxNc2.AutoSize = True
        Me.CheckBoxNc2.Location = New System.Drawing.Point(8, 185)
        Me.CheckBoxNc2.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CheckBoxNc2.Name = "ckbPosition"
        Me.CheckBoxNc2.Size = New System.Drawing.Size(70, 20)
        Me.CheckBoxNc2.TabIndex = 9
        Me.CheckBoxNc2.Tag = "Position(P)"
        Me.CheckBoxNc2.Text = "Position"
        Me.CheckBoxNc2.UseVisualStyleBackColor = True
        '
        'PanelNc5
        '
        Me.PanelNc5.Controls.Add(Me.LineColorCheckBox)
        Me.PanelNc5.Controls.Add(Me.SplitButton1)
        Me.PanelNc5.Location = New System.Drawing.Point(88, 180)
        Me.PanelNc5.Name = "panModifyRange"
        Me.PanelNc5.Size = New System.Drawing.Size(266, 30)
        Me.PanelNc5.TabIndex = 10
        '
        'LineColorCheckBox
        '
        Me.LineColorCheckBox.AutoSize = True
        Me.LineColorCheckBox.Location = New System.Drawing.Point(121, 5)
        Me.LineColorCheckBox.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.LineColorCheckBox.Name = "ckbModifyRange"
        Me.LineColorCheckBox.Size = New System.Drawing.Size(109, 20)
        Me.LineColorCheckBox.TabIndex = 2
        Me.LineColorCheckBox.Tag = "Line(s2)"
        Me.LineColorCheckBox.Text = "Modify Range"
        Me.LineColorCheckBox.UseVisualStyleBackColor = True
        '
        'SplitButton1
        '
        Me.SplitButton1.ButtonCount = 60
        Me.SplitButton1.ButtonHeight = 0
        Me.SplitButton1.ButtonTextColor = System.Drawing.Color.DarkBlue
        Me.SplitButton1.ButtonWidth = 0
        Me.SplitButton1.ColumnCount = 10
        Me.SplitButton1.CustomButtonShow = True
        Me.SplitButton1.CustomButtonText = "Custom ..."
        Me.SplitButton1.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(89, Byte), Integer))
        Me.SplitButton1.LabelBackgroundColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.SplitButton1.LabelForeColor = System.Drawing.Color.DarkBlue
        Me.SplitButton1.LabelLayoutString = "xxxxxxxxxxxxxxxxx"
        Me.SplitButton1.LabelTextString = "labeltext"
        Me.SplitButton1.Location = New System.Drawing.Point(0, 0)
        Me.SplitButton1.Margin = New System.Windows.Forms.Padding(5)
        Me.SplitButton1.Name = "SplitRange"
        Me.SplitButton1.Padding = New System.Windows.Forms.Padding(3, 2, 11, 2)
        Me.SplitButton1.popupHelper = Nothing
        Me.SplitButton1.SeparatorColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.SplitButton1.Size = New System.Drawing.Size(100, 28)
        Me.SplitButton1.TabIndex = 1
        Me.SplitButton1.Tag = "All"
        Me.SplitButton1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.SplitButton1.UseVisualStyleBackColor = True
        '
        'PanelNc9
        '
        Me.PanelNc9.Controls.Add(Me.CheckBoxNc5)
        Me.PanelNc9.Controls.Add(Me.PanelNc10)
        Me.PanelNc9.Controls.Add(Me.LabelNc6)
        Me.PanelNc9.Controls.Add(Me.SpinBoxNc5)
        Me.PanelNc9.Location = New System.Drawing.Point(88, 132)
        Me.PanelNc9.Name = "panUsePrevious"
        Me.PanelNc9.Size = New System.Drawing.Size(339, 40)
        Me.PanelNc9.TabIndex = 8
        '
        'CheckBoxNc5
        '
        Me.CheckBoxNc5.AutoSize = True
        Me.CheckBoxNc5.Location = New System.Drawing.Point(3, 9)
        Me.CheckBoxNc5.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CheckBoxNc5.Name = "ckbUsePrevious"
        Me.CheckBoxNc5.Size = New System.Drawing.Size(109, 20)
        Me.CheckBoxNc5.TabIndex = 1
        Me.CheckBoxNc5.Tag = "Use Previous"
        Me.CheckBoxNc5.Text = "Modify Range"
        Me.CheckBoxNc5.UseVisualStyleBackColor = True
        '
        'PanelNc10
        '
        Me.PanelNc10.Controls.Add(Me.SplitButton4)
        Me.PanelNc10.Location = New System.Drawing.Point(118, 0)
        Me.PanelNc10.Name = "panAccuracy"
        Me.PanelNc10.Size = New System.Drawing.Size(61, 38)
        Me.PanelNc10.TabIndex = 2
        '
        'SplitButton4
        '
        Me.SplitButton4.ButtonCount = 36
        Me.SplitButton4.ButtonHeight = 30
        Me.SplitButton4.ButtonTextColor = System.Drawing.SystemColors.ControlText
        Me.SplitButton4.ButtonWidth = 30
        Me.SplitButton4.ColumnCount = 9
        Me.SplitButton4.CustomButtonShow = True
        Me.SplitButton4.CustomButtonText = "Custom..."
        Me.SplitButton4.Location = New System.Drawing.Point(0, 0)
        Me.SplitButton4.Margin = New System.Windows.Forms.Padding(5)
        Me.SplitButton4.Name = "AccuracySplitButton"
        Me.SplitButton4.Padding = New System.Windows.Forms.Padding(4)
        Me.SplitButton4.popupHelper = Nothing
        Me.SplitButton4.Size = New System.Drawing.Size(56, 36)
        Me.SplitButton4.TabIndex = 1
        Me.SplitButton4.Tag = "Fill(s2)"
        Me.SplitButton4.UseVisualStyleBackColor = True
        '
        'LabelNc6
        '
        Me.LabelNc6.AutoSize = True
        Me.LabelNc6.Location = New System.Drawing.Point(194, 10)
        Me.LabelNc6.Margin = New System.Windows.Forms.Padding(5)
        Me.LabelNc6.Name = "lbAccuracyTitle"
        Me.LabelNc6.Size = New System.Drawing.Size(91, 16)
        Me.LabelNc6.TabIndex = 3
        Me.LabelNc6.Text = "Accuracy (A)"
        '
        'SpinBoxNc5
        '
        Me.SpinBoxNc5.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.SpinBoxNc5.Location = New System.Drawing.Point(290, 8)
        Me.SpinBoxNc5.Margin = New System.Windows.Forms.Padding(5)
        Me.SpinBoxNc5.Name = "ntxbAccuracyValue"
        Me.SpinBoxNc5.Size = New System.Drawing.Size(47, 24)
        Me.SpinBoxNc5.TabIndex = 4
        Me.SpinBoxNc5.Tag = "Frame"
        '
        'LabelNc3
        '
        Me.LabelNc3.AutoSize = True
        Me.LabelNc3.Location = New System.Drawing.Point(4, 67)
        Me.LabelNc3.Margin = New System.Windows.Forms.Padding(5)
        Me.LabelNc3.Name = "lbAccuracyList"
        Me.LabelNc3.Size = New System.Drawing.Size(38, 16)
        Me.LabelNc3.TabIndex = 3
        Me.LabelNc3.Text = "Preset"
        '
        'HeadingUnderline1
        '
        Me.HeadingUnderline1.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeadingUnderline1.LabelText = "Heading"
        Me.HeadingUnderline1.Location = New System.Drawing.Point(0, 0)
        Me.HeadingUnderline1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.HeadingUnderline1.Name = "HeadingUnderline1"
        Me.HeadingUnderline1.Size = New System.Drawing.Size(431, 21)
        Me.HeadingUnderline1.TabIndex = 0
        '
        'PanelNc4
        '
        Me.PanelNc4.Controls.Add(Me.FrameBaseCheckBox)
        Me.PanelNc4.Controls.Add(Me.PanelNc6)
        Me.PanelNc4.Controls.Add(Me.CheckBoxNc3)
        Me.PanelNc4.Controls.Add(Me.PanelNc7)
        Me.PanelNc4.Controls.Add(Me.CheckBoxNc4)
        Me.PanelNc4.Controls.Add(Me.HeadingUnderline2)
        Me.PanelNc4.Location = New System.Drawing.Point(10, 144)
        Me.PanelNc4.Name = "Panel2B"
        Me.PanelNc4.Size = New System.Drawing.Size(431, 121)
        Me.PanelNc4.TabIndex = 2
        '
        'FrameBaseCheckBox
        '
        Me.FrameBaseCheckBox.AutoSize = True
        Me.FrameBaseCheckBox.Location = New System.Drawing.Point(208, 82)
        Me.FrameBaseCheckBox.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.FrameBaseCheckBox.Name = "ckbIncrementAcc"
        Me.FrameBaseCheckBox.Size = New System.Drawing.Size(171, 20)
        Me.FrameBaseCheckBox.TabIndex = 5
        Me.FrameBaseCheckBox.Tag = "Increment"
        Me.FrameBaseCheckBox.Text = "Increment (increment range)"
        Me.FrameBaseCheckBox.UseVisualStyleBackColor = True
        '
        'PanelNc6
        '
        Me.PanelNc6.Controls.Add(Me.SplitButton2)
        Me.PanelNc6.Controls.Add(Me.LabelNc4)
        Me.PanelNc6.Controls.Add(Me.SpinBoxNc3)
        Me.PanelNc6.Location = New System.Drawing.Point(88, 32)
        Me.PanelNc6.Name = Charting.StringTable5.GetResourceId(8806)
        Me.PanelNc6.Size = New System.Drawing.Size(229, 39)
        Me.PanelNc6.TabIndex = 2
        '
        'SplitButton2
        '
        Me.SplitButton2.ButtonCount = 36
        Me.SplitButton2.ButtonHeight = 30
        Me.SplitButton2.ButtonTextColor = System.Drawing.SystemColors.ControlText
        Me.SplitButton2.ButtonWidth = 30
        Me.SplitButton2.ColumnCount = 9
        Me.SplitButton2.CustomButtonShow = True
        Me.SplitButton2.CustomButtonText = "Custom..."
        Me.SplitButton2.Location = New System.Drawing.Point(0, 0)
        Me.SplitButton2.Margin = New System.Windows.Forms.Padding(5)
        Me.SplitButton2.Name = "TypeSplitButtonB"
        Me.SplitButton2.Padding = New System.Windows.Forms.Padding(4)
        Me.SplitButton2.popupHelper = Nothing
        Me.SplitButton2.Size = New System.Drawing.Size(56, 36)
        Me.SplitButton2.TabIndex = 1
        Me.SplitButton2.Tag = "Fill(s2)"
        Me.SplitButton2.UseVisualStyleBackColor = True
        '
        'LabelNc4
        '
        Me.LabelNc4.AutoSize = True
        Me.LabelNc4.Location = New System.Drawing.Point(70, 9)
        Me.LabelNc4.Margin = New System.Windows.Forms.Padding(5)
        Me.LabelNc4.Name = Charting.StringTable5.GetResourceId(8912)
        Me.LabelNc4.Size = New System.Drawing.Size(91, 16)
        Me.LabelNc4.TabIndex = 2
        Me.LabelNc4.Text = "Accuracy (A)"
        '
        'SpinBoxNc3
        '
        Me.SpinBoxNc3.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.SpinBoxNc3.Location = New System.Drawing.Point(166, 7)
        Me.SpinBoxNc3.Margin = New System.Windows.Forms.Padding(5)
        Me.SpinBoxNc3.Name = Charting.StringTable5.GetResourceId(9283)
        Me.SpinBoxNc3.Size = New System.Drawing.Size(47, 24)
        Me.SpinBoxNc3.TabIndex = 3
        Me.SpinBoxNc3.Tag = "Frame"
        '
        'CheckBoxNc3
        '
        Me.CheckBoxNc3.AutoSize = True
        Me.CheckBoxNc3.Location = New System.Drawing.Point(8, 41)
        Me.CheckBoxNc3.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CheckBoxNc3.Name = Charting.StringTable5.GetResourceId(9334)
        Me.CheckBoxNc3.Size = New System.Drawing.Size(46, 20)
        Me.CheckBoxNc3.TabIndex = 1
        Me.CheckBoxNc3.Tag = "Fill1"
        Me.CheckBoxNc3.Text = "Vary"
        Me.CheckBoxNc3.UseVisualStyleBackColor = True
        '
        'PanelNc7
        '
        Me.PanelNc7.Controls.Add(Me.SplitButton3)
        Me.PanelNc7.Location = New System.Drawing.Point(88, 77)
        Me.PanelNc7.Name = Charting.StringTable5.GetResourceId(8481)
        Me.PanelNc7.Size = New System.Drawing.Size(101, 30)
        Me.PanelNc7.TabIndex = 4
        '
        'SplitButton3
        '
        Me.SplitButton3.ButtonCount = 60
        Me.SplitButton3.ButtonHeight = 0
        Me.SplitButton3.ButtonTextColor = System.Drawing.Color.DarkBlue
        Me.SplitButton3.ButtonWidth = 0
        Me.SplitButton3.ColumnCount = 10
        Me.SplitButton3.CustomButtonShow = True
        Me.SplitButton3.CustomButtonText = "Custom ..."
        Me.SplitButton3.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(89, Byte), Integer))
        Me.SplitButton3.LabelBackgroundColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.SplitButton3.LabelForeColor = System.Drawing.Color.DarkBlue
        Me.SplitButton3.LabelLayoutString = "xxxxxxxxxxxxxxxxx"
        Me.SplitButton3.LabelTextString = "labeltext"
        Me.SplitButton3.Location = New System.Drawing.Point(0, 0)
        Me.SplitButton3.Margin = New System.Windows.Forms.Padding(5)
        Me.SplitButton3.Name = Charting.StringTable5.GetResourceId(9382)
        Me.SplitButton3.Padding = New System.Windows.Forms.Padding(3, 2, 11, 2)
        Me.SplitButton3.popupHelper = Nothing
        Me.SplitButton3.SeparatorColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.SplitButton3.Size = New System.Drawing.Size(100, 28)
        Me.SplitButton3.TabIndex = 1
        Me.SplitButton3.Tag = "Line(s1)"
        Me.SplitButton3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.SplitButton3.UseVisualStyleBackColor = True
        '
        'CheckBoxNc4
        '
        Me.CheckBoxNc4.AutoSize = True
        Me.CheckBoxNc4.Location = New System.Drawing.Point(8, 82)
        Me.CheckBoxNc4.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CheckBoxNc4.Name = Charting.StringTable5.GetResourceId(9409)
        Me.CheckBoxNc4.Size = New System.Drawing.Size(67, 20)
        Me.CheckBoxNc4.TabIndex = 3
        Me.CheckBoxNc4.Tag = "Gain"
        Me.CheckBoxNc4.Text = Charting.StringTable5.GetResourceId(6250)
        Me.CheckBoxNc4.UseVisualStyleBackColor = True
        '
        'HeadingUnderline2
        '
        Me.HeadingUnderline2.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeadingUnderline2.LabelText = "Heading"
        Me.HeadingUnderline2.Location = New System.Drawing.Point(0, 0)
        Me.HeadingUnderline2.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.HeadingUnderline2.Name = "HeadingUnderline2"
        Me.HeadingUnderline2.Size = New System.Drawing.Size(431, 21)
        Me.HeadingUnderline2.TabIndex = 0
        '
        'PanelNc11
        '
        Me.PanelNc11.Controls.Add(Me.CaptionLabel)
        Me.PanelNc11.Controls.Add(Me.ComboBoxNc4)
        Me.PanelNc11.Controls.Add(Me.SpinBoxNc1)
        Me.PanelNc11.Controls.Add(Me.LabelNc8)
        Me.PanelNc11.Controls.Add(Me.LabelNc1)
        Me.PanelNc11.Controls.Add(Me.SpinBoxNc2)
        Me.PanelNc11.Controls.Add(Me.LabelNc2)
        Me.PanelNc11.Controls.Add(Me.HeadingUnderline3)
        Me.PanelNc11.Controls.Add(Me.LabelNc5)
        Me.PanelNc11.Controls.Add(Me.SpinBoxNc4)
        Me.PanelNc11.Location = New System.Drawing.Point(10, 10)
        Me.PanelNc11.Name = "Panel5"
        Me.PanelNc11.Size = New System.Drawing.Size(431, 134)
        Me.PanelNc11.TabIndex = 1
        '
        'CaptionLabel
        '
        Me.CaptionLabel.AutoSize = True
        Me.CaptionLabel.Location = New System.Drawing.Point(246, 100)
        Me.CaptionLabel.Margin = New System.Windows.Forms.Padding(5)
        Me.CaptionLabel.Name = "lbSymbolTypeB"
        Me.CaptionLabel.Size = New System.Drawing.Size(53, 16)
        Me.CaptionLabel.TabIndex = 8
        Me.CaptionLabel.Text = "Symbol"
        '
        'ComboBoxNc4
        '
        Me.ComboBoxNc4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxNc4.FormattingEnabled = True
        Me.ComboBoxNc4.Items.AddRange(New Object() {"Color(s)", "Color1", "Color2", "Color3", "Fill(s)", "Fill1", "Fill(s2)", "Frame", "Gain", "Line(s1)", "Line1", "Line(s2)", "Symbol(s2)", "Thickness(s1)", "Thickness1", "Thickness(s2)", "Transparency(s1)", "Transparency(s2)"})
        Me.ComboBoxNc4.Location = New System.Drawing.Point(88, 31)
        Me.ComboBoxNc4.Margin = New System.Windows.Forms.Padding(5)
        Me.ComboBoxNc4.Name = "ntxbSpanForConstant"
        Me.ComboBoxNc4.Size = New System.Drawing.Size(76, 24)
        Me.ComboBoxNc4.TabIndex = 2
        Me.ComboBoxNc4.Tag = "Color1"
        '
        'SpinBoxNc1
        '
        Me.SpinBoxNc1.Location = New System.Drawing.Point(304, 98)
        Me.SpinBoxNc1.Margin = New System.Windows.Forms.Padding(5)
        Me.SpinBoxNc1.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.SpinBoxNc1.Name = Charting.StringTable5.GetResourceId(9614)
        Me.SpinBoxNc1.Size = New System.Drawing.Size(47, 24)
        Me.SpinBoxNc1.TabIndex = 9
        Me.SpinBoxNc1.Tag = "Color3"
        Me.SpinBoxNc1.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'LabelNc8
        '
        Me.LabelNc8.AutoSize = True
        Me.LabelNc8.Location = New System.Drawing.Point(5, 34)
        Me.LabelNc8.Margin = New System.Windows.Forms.Padding(5)
        Me.LabelNc8.Name = "lbConstantSpan"
        Me.LabelNc8.Size = New System.Drawing.Size(57, 16)
        Me.LabelNc8.TabIndex = 1
        Me.LabelNc8.Text = "Value..."
        '
        'LabelNc1
        '
        Me.LabelNc1.AutoSize = True
        Me.LabelNc1.Location = New System.Drawing.Point(135, 100)
        Me.LabelNc1.Margin = New System.Windows.Forms.Padding(5)
        Me.LabelNc1.Name = "lbSpan"
        Me.LabelNc1.Size = New System.Drawing.Size(34, 16)
        Me.LabelNc1.TabIndex = 6
        Me.LabelNc1.Text = "Span"
        '
        'SpinBoxNc2
        '
        Me.SpinBoxNc2.Location = New System.Drawing.Point(172, 98)
        Me.SpinBoxNc2.Margin = New System.Windows.Forms.Padding(5)
        Me.SpinBoxNc2.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.SpinBoxNc2.Name = "ntxbSpan"
        Me.SpinBoxNc2.Size = New System.Drawing.Size(47, 24)
        Me.SpinBoxNc2.TabIndex = 7
        Me.SpinBoxNc2.Tag = "Color3"
        Me.SpinBoxNc2.Value = New Decimal(New Integer() {4, 0, 0, 0})
        '
        'LabelNc2
        '
        Me.LabelNc2.AutoSize = True
        Me.LabelNc2.Location = New System.Drawing.Point(5, 100)
        Me.LabelNc2.Margin = New System.Windows.Forms.Padding(5)
        Me.LabelNc2.Name = Charting.StringTable5.GetResourceId(6548)
        Me.LabelNc2.Size = New System.Drawing.Size(124, 16)
        Me.LabelNc2.TabIndex = 5
        Me.LabelNc2.Text = Charting.StringTable5.GetResourceId(9845)
        '
        'HeadingUnderline3
        '
        Me.HeadingUnderline3.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeadingUnderline3.LabelText = Charting.StringTable5.GetResourceId(9673)
        Me.HeadingUnderline3.Location = New System.Drawing.Point(0, 0)
        Me.HeadingUnderline3.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.HeadingUnderline3.Name = Charting.StringTable5.GetResourceId(9708)
        Me.HeadingUnderline3.Size = New System.Drawing.Size(431, 21)
        Me.HeadingUnderline3.TabIndex = 0
        '
        'LabelNc5
        '
        Me.LabelNc5.AutoSize = True
        Me.LabelNc5.Location = New System.Drawing.Point(5, 67)
        Me.LabelNc5.Margin = New System.Windows.Forms.Padding(5)
        Me.LabelNc5.Name = "lbRangeList"
        Me.LabelNc5.Size = New System.Drawing.Size(74, 16)
        Me.LabelNc5.TabIndex = 3
        Me.LabelNc5.Text = "Range List ..."
        '
        'SpinBoxNc4
        '
        Me.SpinBoxNc4.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.SpinBoxNc4.Location = New System.Drawing.Point(88, 65)
        Me.SpinBoxNc4.Margin = New System.Windows.Forms.Padding(5)
        Me.SpinBoxNc4.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.SpinBoxNc4.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.SpinBoxNc4.Name = "cbxRange"
        Me.SpinBoxNc4.Size = New System.Drawing.Size(56, 24)
        Me.SpinBoxNc4.TabIndex = 4
        Me.SpinBoxNc4.Tag = "70"
        Me.SpinBoxNc4.Value = New Decimal(New Integer() {70, 0, 0, 0})
        '
        'BlueBorderPanel
        '
        Me.BlueBorderPanel.Controls.Add(Me.BorderPanel)
        Me.BlueBorderPanel.Location = New System.Drawing.Point(0, 0)
        Me.BlueBorderPanel.Name = "Panel1B"
        Me.BlueBorderPanel.Padding = New System.Windows.Forms.Padding(1)
        Me.BlueBorderPanel.Size = New System.Drawing.Size(204, 506)
        Me.BlueBorderPanel.TabIndex = 3
        '
        'BorderPanel
        '
        Me.BorderPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(251, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.BorderPanel.Controls.Add(Me.NotesTextBox)
        Me.BorderPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BorderPanel.Location = New System.Drawing.Point(1, 1)
        Me.BorderPanel.Name = "Panel1F"
        Me.BorderPanel.Padding = New System.Windows.Forms.Padding(5)
        Me.BorderPanel.Size = New System.Drawing.Size(202, 504)
        Me.BorderPanel.TabIndex = 3
        '
        'NotesTextBox
        '
        Me.NotesTextBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(251, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.NotesTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.NotesTextBox.DetectUrls = False
        Me.NotesTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NotesTextBox.Location = New System.Drawing.Point(5, 5)
        Me.NotesTextBox.Name = "rchHelpText"
        Me.NotesTextBox.ReadOnly = True
        Me.NotesTextBox.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.NotesTextBox.Size = New System.Drawing.Size(192, 494)
        Me.NotesTextBox.TabIndex = 0
        Me.NotesTextBox.TabStop = False
        Me.NotesTextBox.Text = ""
        '
        'PanelNc8
        '
        Me.PanelNc8.Controls.Add(Me.ButtonNc1)
        Me.PanelNc8.Controls.Add(Me.ButtonNc2)
        Me.PanelNc8.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelNc8.Location = New System.Drawing.Point(5, 511)
        Me.PanelNc8.Name = "PanelNC1"
        Me.PanelNc8.Size = New System.Drawing.Size(676, 45)
        Me.PanelNc8.TabIndex = 1
        '
        'ButtonNc1
        '
        Me.ButtonNc1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonNc1.Location = New System.Drawing.Point(471, 5)
        Me.ButtonNc1.Margin = New System.Windows.Forms.Padding(5)
        Me.ButtonNc1.Name = "btnOK"
        Me.ButtonNc1.Size = New System.Drawing.Size(100, 35)
        Me.ButtonNc1.TabIndex = 1
        Me.ButtonNc1.Text = "OK"
        Me.ButtonNc1.UseVisualStyleBackColor = True
        '
        'ButtonNc2
        '
        Me.ButtonNc2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonNc2.Location = New System.Drawing.Point(576, 5)
        Me.ButtonNc2.Margin = New System.Windows.Forms.Padding(5)
        Me.ButtonNc2.Name = "btnCancel"
        Me.ButtonNc2.Size = New System.Drawing.Size(100, 35)
        Me.ButtonNc2.TabIndex = 2
        Me.ButtonNc2.Text = "Cancel"
        Me.ButtonNc2.UseVisualStyleBackColor = True
        '
        'BorderHistoFrm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(686, 556)
        Me.Controls.Add(Me.PanelFormBack)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BorderHistoFrm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "BorderHistoFrm"
        Me.PanelFormBack.ResumeLayout(False)
        Me.LayoutSplitter.Panel1.ResumeLayout(False)
        Me.LayoutSplitter.Panel2.ResumeLayout(False)
        Me.LayoutSplitter.ResumeLayout(False)
        Me.PanelBlueBorder.ResumeLayout(False)
        Me.PanelNc1.ResumeLayout(False)
        Me.PanelNc2.ResumeLayout(False)
        Me.PanelNc3.ResumeLayout(False)
        Me.PanelNc3.PerformLayout()
        Me.PanelNc5.ResumeLayout(False)
        Me.PanelNc5.PerformLayout()
        Me.PanelNc9.ResumeLayout(False)
        Me.PanelNc9.PerformLayout()
        Me.PanelNc10.ResumeLayout(False)
        CType(Me.SpinBoxNc5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelNc4.ResumeLayout(False)
        Me.PanelNc4.PerformLayout()
        Me.PanelNc6.ResumeLayout(False)
        Me.PanelNc6.PerformLayout()
        CType(Me.SpinBoxNc3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelNc7.ResumeLayout(False)
        Me.PanelNc11.ResumeLayout(False)
        Me.PanelNc11.PerformLayout()
        CType(Me.SpinBoxNc1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpinBoxNc2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpinBoxNc4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BlueBorderPanel.ResumeLayout(False)
        Me.BorderPanel.ResumeLayout(False)
        Me.PanelNc8.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
