Namespace PASS_2010
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BorderDotFrm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PanelFormBack1 = New Global.Controls.PanelFormBack()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.PanelBlueBorder1 = New Global.Controls.PanelBlueBorder()
        Me.PanelNC5 = New Global.Controls.PanelNC()
        Me.PanelNC6 = New Global.Controls.PanelNC()
        Me.PanelNC3 = New Global.Controls.PanelNC()
        Me.PanelNC9 = New Global.Controls.PanelNC()
        Me.Check_UseGroup = New Global.Controls.CheckBoxNC()
        Me.PanelNC4 = New Global.Controls.PanelNC()
        Me.Btn_DotFill = New Global.Controls.SplitButton()
        Me.Spin_Space = New Global.Controls.SpinBoxNC()
        Me.DropDown_DotStyle = New Global.Controls.ComboBoxNC()
        Me.Label4 = New Global.Controls.LabelNC()
        Me.Label3 = New Global.Controls.LabelNC()
        Me.Spin_DotSize = New Global.Controls.SpinBoxNC()
        Me.Label166 = New Global.Controls.LabelNC()
        Me.Label127 = New Global.Controls.LabelNC()
        Me.Label118 = New Global.Controls.LabelNC()
        Me.Spin_DotTransparency = New Global.Controls.SpinBoxNC()
        Me.PanelNC8 = New Global.Controls.PanelNC()
        Me.DropDown_GroupType = New Global.Controls.ComboBoxNC()
        Me.Label8 = New Global.Controls.LabelNC()
        Me.HeadingUnderline2 = New Global.Controls.HeadingUnderline()
        Me.PanelNC2 = New Global.Controls.PanelNC()
        Me.PanelNC109 = New Global.Controls.PanelNC()
        Me.Btn_Fill = New Global.Controls.SplitButton()
        Me.Label157 = New Global.Controls.LabelNC()
        Me.Spin_FillTransparency = New Global.Controls.SpinBoxNC()
        Me.Check_Fill = New Global.Controls.CheckBoxNC()
        Me.PanelNC107 = New Global.Controls.PanelNC()
        Me.Btn_Frame = New Global.Controls.SplitButton()
        Me.HeadingUnderline1 = New Global.Controls.HeadingUnderline()
        Me.Check_Frame = New Global.Controls.CheckBoxNC()
        Me.PanelNC7 = New Global.Controls.PanelNC()
        Me.Label6 = New Global.Controls.LabelNC()
        Me.DropDown_Position = New Global.Controls.ComboBoxNC()
        Me.Label5 = New Global.Controls.LabelNC()
        Me.HeadingUnderline3 = New Global.Controls.HeadingUnderline()
        Me.Label124 = New Global.Controls.LabelNC()
        Me.Spin_MarginInside = New Global.Controls.SpinBoxNC()
        Me.Spin_Width = New Global.Controls.SpinBoxNC()
        Me.Label2 = New Global.Controls.LabelNC()
        Me.Label1 = New Global.Controls.LabelNC()
        Me.Spin_MarginOutside = New Global.Controls.SpinBoxNC()
        Me.PanelBlueBorder3 = New Global.Controls.PanelBlueBorder()
        Me.PanelNC10 = New Global.Controls.PanelNC()
        Me.RichTextBox_Notes = New System.Windows.Forms.RichTextBox()
        Me.PanelNC1 = New Global.Controls.PanelNC()
        Me.OkBtn = New Global.Controls.ButtonNC()
        Me.CancelBtn = New Global.Controls.ButtonNC()
        Me.PanelFormBack1.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.PanelBlueBorder1.SuspendLayout()
        Me.PanelNC5.SuspendLayout()
        Me.PanelNC6.SuspendLayout()
        Me.PanelNC3.SuspendLayout()
        Me.PanelNC9.SuspendLayout()
        Me.PanelNC4.SuspendLayout()
        CType(Me.Spin_Space, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Spin_DotSize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Spin_DotTransparency, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelNC8.SuspendLayout()
        Me.PanelNC2.SuspendLayout()
        Me.PanelNC109.SuspendLayout()
        CType(Me.Spin_FillTransparency, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelNC107.SuspendLayout()
        Me.PanelNC7.SuspendLayout()
        CType(Me.Spin_MarginInside, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Spin_Width, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Spin_MarginOutside, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelBlueBorder3.SuspendLayout()
        Me.PanelNC10.SuspendLayout()
        Me.PanelNC1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelFormBack1
        '
        Me.PanelFormBack1.AutoScroll = True
        Me.PanelFormBack1.Controls.Add(Me.SplitContainer1)
        Me.PanelFormBack1.Controls.Add(Me.PanelNC1)
        Me.PanelFormBack1.Location = New System.Drawing.Point(0, 0)
        Me.PanelFormBack1.Name = "PanelFormBack1"
        Me.PanelFormBack1.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.PanelFormBack1.Size = New System.Drawing.Size(647, 526)
        Me.PanelFormBack1.TabIndex = 0
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(5, 5)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.AutoScroll = True
        Me.SplitContainer1.Panel1.Controls.Add(Me.PanelBlueBorder1)
        Me.SplitContainer1.Panel1MinSize = 0
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.PanelBlueBorder3)
        Me.SplitContainer1.Panel2MinSize = 0
        Me.SplitContainer1.Size = New System.Drawing.Size(637, 476)
        Me.SplitContainer1.SplitterDistance = 426
        Me.SplitContainer1.SplitterWidth = 5
        Me.SplitContainer1.TabIndex = 0
        Me.SplitContainer1.TabStop = False
        '
        'PanelBlueBorder1
        '
        Me.PanelBlueBorder1.Controls.Add(Me.PanelNC5)
        Me.PanelBlueBorder1.Location = New System.Drawing.Point(0, 0)
        Me.PanelBlueBorder1.Name = "PanelBlueBorder1"
        Me.PanelBlueBorder1.Padding = New System.Windows.Forms.Padding(1)
        Me.PanelBlueBorder1.Size = New System.Drawing.Size(426, 476)
        Me.PanelBlueBorder1.TabIndex = 2
        '
        'PanelNC5
        '
        Me.PanelNC5.AutoScroll = True
        Me.PanelNC5.BackColor = System.Drawing.Color.White
        Me.PanelNC5.Controls.Add(Me.PanelNC6)
        Me.PanelNC5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelNC5.Location = New System.Drawing.Point(1, 1)
        Me.PanelNC5.Name = "PanelNC5"
        Me.PanelNC5.Size = New System.Drawing.Size(424, 474)
        Me.PanelNC5.TabIndex = 1
        '
        'PanelNC6
        '
        Me.PanelNC6.AutoScroll = True
        Me.PanelNC6.Controls.Add(Me.PanelNC3)
        Me.PanelNC6.Controls.Add(Me.PanelNC2)
        Me.PanelNC6.Controls.Add(Me.PanelNC7)
        Me.PanelNC6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelNC6.Location = New System.Drawing.Point(0, 0)
        Me.PanelNC6.Name = "PanelNC6"
        Me.PanelNC6.Padding = New System.Windows.Forms.Padding(10, 10, 10, 0)
        Me.PanelNC6.Size = New System.Drawing.Size(424, 474)
        Me.PanelNC6.TabIndex = 1199
        '
        'PanelNC3
        '
        Me.PanelNC3.Controls.Add(Me.PanelNC9)
        Me.PanelNC3.Controls.Add(Me.PanelNC8)
        Me.PanelNC3.Controls.Add(Me.HeadingUnderline2)
        Me.PanelNC3.Location = New System.Drawing.Point(10, 246)
        Me.PanelNC3.Name = "PanelNC3"
        Me.PanelNC3.Size = New System.Drawing.Size(392, 206)
        Me.PanelNC3.TabIndex = 3
        '
        'PanelNC9
        '
        Me.PanelNC9.Controls.Add(Me.Check_UseGroup)
        Me.PanelNC9.Controls.Add(Me.PanelNC4)
        Me.PanelNC9.Controls.Add(Me.Spin_Space)
        Me.PanelNC9.Controls.Add(Me.DropDown_DotStyle)
        Me.PanelNC9.Controls.Add(Me.Label4)
        Me.PanelNC9.Controls.Add(Me.Label3)
        Me.PanelNC9.Controls.Add(Me.Spin_DotSize)
        Me.PanelNC9.Controls.Add(Me.Label166)
        Me.PanelNC9.Controls.Add(Me.Label127)
        Me.PanelNC9.Controls.Add(Me.Label118)
        Me.PanelNC9.Controls.Add(Me.Spin_DotTransparency)
        Me.PanelNC9.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelNC9.Location = New System.Drawing.Point(0, 61)
        Me.PanelNC9.Name = "PanelNC9"
        Me.PanelNC9.Size = New System.Drawing.Size(392, 142)
        Me.PanelNC9.TabIndex = 15
        '
        'Check_UseGroup
        '
        Me.Check_UseGroup.AutoSize = True
        Me.Check_UseGroup.Location = New System.Drawing.Point(65, 113)
        Me.Check_UseGroup.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Check_UseGroup.Name = "Check_UseGroup"
        Me.Check_UseGroup.Size = New System.Drawing.Size(109, 20)
        Me.Check_UseGroup.TabIndex = 10
        Me.Check_UseGroup.Tag = "ShowFill"
        Me.Check_UseGroup.Text = "Use with group"
        Me.Check_UseGroup.UseVisualStyleBackColor = True
        '
        'PanelNC4
        '
        Me.PanelNC4.Controls.Add(Me.Btn_DotFill)
        Me.PanelNC4.Location = New System.Drawing.Point(178, 104)
        Me.PanelNC4.Name = "PanelNC4"
        Me.PanelNC4.Size = New System.Drawing.Size(63, 38)
        Me.PanelNC4.TabIndex = 11
        '
        'Btn_DotFill
        '
        Me.Btn_DotFill.ButtonCount = 36
        Me.Btn_DotFill.ButtonHeight = 30
        Me.Btn_DotFill.ButtonTextColor = System.Drawing.SystemColors.ControlText
        Me.Btn_DotFill.ButtonWidth = 30
        Me.Btn_DotFill.ColumnCount = 9
        Me.Btn_DotFill.CustomButtonShow = True
        Me.Btn_DotFill.CustomButtonText = "Custom..."
        Me.Btn_DotFill.Location = New System.Drawing.Point(0, 0)
        Me.Btn_DotFill.Margin = New System.Windows.Forms.Padding(5)
        Me.Btn_DotFill.Name = "Btn_DotFill"
        Me.Btn_DotFill.Padding = New System.Windows.Forms.Padding(4)
        Me.Btn_DotFill.popupHelper = Nothing
        Me.Btn_DotFill.Size = New System.Drawing.Size(56, 36)
        Me.Btn_DotFill.TabIndex = 1
        Me.Btn_DotFill.Tag = "DotFill"
        Me.Btn_DotFill.UseVisualStyleBackColor = True
        '
        'Spin_Space
        '
        Me.Spin_Space.Location = New System.Drawing.Point(105, 7)
        Me.Spin_Space.Margin = New System.Windows.Forms.Padding(5)
        Me.Spin_Space.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.Spin_Space.Name = "Spin_Space"
        Me.Spin_Space.Size = New System.Drawing.Size(47, 24)
        Me.Spin_Space.TabIndex = 4
        Me.Spin_Space.Tag = "MarginOutside"
        Me.Spin_Space.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'DropDown_DotStyle
        '
        Me.DropDown_DotStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DropDown_DotStyle.FormattingEnabled = True
        Me.DropDown_DotStyle.Items.AddRange(New Object() {"Center", "Top", "Left"})
        Me.DropDown_DotStyle.Location = New System.Drawing.Point(65, 40)
        Me.DropDown_DotStyle.Margin = New System.Windows.Forms.Padding(5)
        Me.DropDown_DotStyle.Name = "DropDown_DotStyle"
        Me.DropDown_DotStyle.Size = New System.Drawing.Size(83, 24)
        Me.DropDown_DotStyle.TabIndex = 6
        Me.DropDown_DotStyle.Tag = "DotStyle"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(5, 42)
        Me.Label4.Margin = New System.Windows.Forms.Padding(5)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(41, 16)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Style:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(5, 9)
        Me.Label3.Margin = New System.Windows.Forms.Padding(3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(90, 16)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Transparency:"
        '
        'Spin_DotSize
        '
        Me.Spin_DotSize.Location = New System.Drawing.Point(65, 73)
        Me.Spin_DotSize.Margin = New System.Windows.Forms.Padding(5)
        Me.Spin_DotSize.Maximum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.Spin_DotSize.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.Spin_DotSize.Name = "Spin_DotSize"
        Me.Spin_DotSize.Size = New System.Drawing.Size(39, 24)
        Me.Spin_DotSize.TabIndex = 8
        Me.Spin_DotSize.Tag = "Background"
        Me.Spin_DotSize.Value = New Decimal(New Integer() {26, 0, 0, 0})
        '
        'Label166
        '
        Me.Label166.AutoSize = True
        Me.Label166.Location = New System.Drawing.Point(247, 114)
        Me.Label166.Margin = New System.Windows.Forms.Padding(5)
        Me.Label166.Name = "Label166"
        Me.Label166.Size = New System.Drawing.Size(91, 16)
        Me.Label166.TabIndex = 12
        Me.Label166.Text = "Transparency:"
        '
        'Label127
        '
        Me.Label127.AutoSize = True
        Me.Label127.Location = New System.Drawing.Point(5, 75)
        Me.Label127.Margin = New System.Windows.Forms.Padding(5)
        Me.Label127.Name = "Label127"
        Me.Label127.Size = New System.Drawing.Size(37, 16)
        Me.Label127.TabIndex = 7
        Me.Label127.Text = "Size:"
        '
        'Label118
        '
        Me.Label118.AutoSize = True
        Me.Label118.Location = New System.Drawing.Point(5, 114)
        Me.Label118.Margin = New System.Windows.Forms.Padding(5)
        Me.Label118.Name = "Label118"
        Me.Label118.Size = New System.Drawing.Size(43, 16)
        Me.Label118.TabIndex = 9
        Me.Label118.Text = "Color:"
        '
        'Spin_DotTransparency
        '
        Me.Spin_DotTransparency.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Spin_DotTransparency.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.Spin_DotTransparency.Location = New System.Drawing.Point(343, 112)
        Me.Spin_DotTransparency.Margin = New System.Windows.Forms.Padding(5)
        Me.Spin_DotTransparency.Name = "Spin_DotTransparency"
        Me.Spin_DotTransparency.Size = New System.Drawing.Size(47, 24)
        Me.Spin_DotTransparency.TabIndex = 13
        Me.Spin_DotTransparency.Tag = "BackgroundTransparency"
        '
        'PanelNC8
        '
        Me.PanelNC8.Controls.Add(Me.DropDown_GroupType)
        Me.PanelNC8.Controls.Add(Me.Label8)
        Me.PanelNC8.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelNC8.Location = New System.Drawing.Point(0, 21)
        Me.PanelNC8.Name = "PanelNC8"
        Me.PanelNC8.Size = New System.Drawing.Size(392, 40)
        Me.PanelNC8.TabIndex = 14
        '
        'DropDown_GroupType
        '
        Me.DropDown_GroupType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DropDown_GroupType.FormattingEnabled = True
        Me.DropDown_GroupType.Items.AddRange(New Object() {"Center", "Top", "Left", "Right", "Bottom", "Cell", "Group", "Row", "Column", "Options", "Area", "Sub-group", "Sub-area", "Plot", "Safe Area", "Title Area", "Character", ""})
        Me.DropDown_GroupType.Location = New System.Drawing.Point(67, 12)
        Me.DropDown_GroupType.Margin = New System.Windows.Forms.Padding(5)
        Me.DropDown_GroupType.Name = "DropDown_GroupType"
        Me.DropDown_GroupType.Size = New System.Drawing.Size(80, 24)
        Me.DropDown_GroupType.TabIndex = 2
        Me.DropDown_GroupType.Tag = "Center"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(5, 15)
        Me.Label8.Margin = New System.Windows.Forms.Padding(5)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(53, 16)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "Frame:"
        '
        'HeadingUnderline2
        '
        Me.HeadingUnderline2.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeadingUnderline2.LabelText = "Frame"
        Me.HeadingUnderline2.Location = New System.Drawing.Point(0, 0)
        Me.HeadingUnderline2.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.HeadingUnderline2.Name = "HeadingUnderline2"
        Me.HeadingUnderline2.Size = New System.Drawing.Size(392, 21)
        Me.HeadingUnderline2.TabIndex = 0
        '
        'PanelNC2
        '
        Me.PanelNC2.Controls.Add(Me.PanelNC109)
        Me.PanelNC2.Controls.Add(Me.Check_Fill)
        Me.PanelNC2.Controls.Add(Me.PanelNC107)
        Me.PanelNC2.Controls.Add(Me.HeadingUnderline1)
        Me.PanelNC2.Controls.Add(Me.Check_Frame)
        Me.PanelNC2.Location = New System.Drawing.Point(10, 135)
        Me.PanelNC2.Name = "PanelNC2"
        Me.PanelNC2.Size = New System.Drawing.Size(392, 111)
        Me.PanelNC2.TabIndex = 2
        '
        'PanelNC109
        '
        Me.PanelNC109.Controls.Add(Me.Btn_Fill)
        Me.PanelNC109.Controls.Add(Me.Label157)
        Me.PanelNC109.Controls.Add(Me.Spin_FillTransparency)
        Me.PanelNC109.Location = New System.Drawing.Point(80, 29)
        Me.PanelNC109.Name = "PanelNC109"
        Me.PanelNC109.Size = New System.Drawing.Size(215, 38)
        Me.PanelNC109.TabIndex = 2
        '
        'Btn_Fill
        '
        Me.Btn_Fill.ButtonCount = 36
        Me.Btn_Fill.ButtonHeight = 30
        Me.Btn_Fill.ButtonTextColor = System.Drawing.SystemColors.ControlText
        Me.Btn_Fill.ButtonWidth = 30
        Me.Btn_Fill.ColumnCount = 9
        Me.Btn_Fill.CustomButtonShow = True
        Me.Btn_Fill.CustomButtonText = "Custom..."
        Me.Btn_Fill.Location = New System.Drawing.Point(0, 0)
        Me.Btn_Fill.Margin = New System.Windows.Forms.Padding(5)
        Me.Btn_Fill.Name = "Btn_Fill"
        Me.Btn_Fill.Padding = New System.Windows.Forms.Padding(4)
        Me.Btn_Fill.popupHelper = Nothing
        Me.Btn_Fill.Size = New System.Drawing.Size(56, 36)
        Me.Btn_Fill.TabIndex = 1
        Me.Btn_Fill.Tag = "DotFill"
        Me.Btn_Fill.UseVisualStyleBackColor = True
        '
        'Label157
        '
        Me.Label157.AutoSize = True
        Me.Label157.Location = New System.Drawing.Point(68, 10)
        Me.Label157.Margin = New System.Windows.Forms.Padding(5)
        Me.Label157.Name = "Label157"
        Me.Label157.Size = New System.Drawing.Size(91, 16)
        Me.Label157.TabIndex = 2
        Me.Label157.Text = "Transparency:"
        '
        'Spin_FillTransparency
        '
        Me.Spin_FillTransparency.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.Spin_FillTransparency.Location = New System.Drawing.Point(163, 8)
        Me.Spin_FillTransparency.Margin = New System.Windows.Forms.Padding(5)
        Me.Spin_FillTransparency.Name = "Spin_FillTransparency"
        Me.Spin_FillTransparency.Size = New System.Drawing.Size(47, 24)
        Me.Spin_FillTransparency.TabIndex = 3
        Me.Spin_FillTransparency.Tag = "BackgroundTransparency"
        Me.Spin_FillTransparency.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'Check_Fill
        '
        Me.Check_Fill.AutoSize = True
        Me.Check_Fill.Location = New System.Drawing.Point(8, 38)
        Me.Check_Fill.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Check_Fill.Name = "Check_Fill"
        Me.Check_Fill.Size = New System.Drawing.Size(46, 20)
        Me.Check_Fill.TabIndex = 1
        Me.Check_Fill.Tag = "ShowFrame"
        Me.Check_Fill.Text = "Use"
        Me.Check_Fill.UseVisualStyleBackColor = True
        '
        'PanelNC107
        '
        Me.PanelNC107.Controls.Add(Me.Btn_Frame)
        Me.PanelNC107.Location = New System.Drawing.Point(81, 74)
        Me.PanelNC107.Name = "PanelNC107"
        Me.PanelNC107.Size = New System.Drawing.Size(122, 30)
        Me.PanelNC107.TabIndex = 4
        '
        'Btn_Frame
        '
        Me.Btn_Frame.ButtonCount = 60
        Me.Btn_Frame.ButtonHeight = 0
        Me.Btn_Frame.ButtonTextColor = System.Drawing.Color.DarkBlue
        Me.Btn_Frame.ButtonWidth = 0
        Me.Btn_Frame.ColumnCount = 10
        Me.Btn_Frame.CustomButtonShow = True
        Me.Btn_Frame.CustomButtonText = ""
        Me.Btn_Frame.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(89, Byte), Integer))
        Me.Btn_Frame.LabelBackgroundColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.Btn_Frame.LabelForeColor = System.Drawing.Color.DarkBlue
        Me.Btn_Frame.LabelLayoutString = ""
        Me.Btn_Frame.LabelTextString = ""
        Me.Btn_Frame.Location = New System.Drawing.Point(0, 0)
        Me.Btn_Frame.Margin = New System.Windows.Forms.Padding(5)
        Me.Btn_Frame.Name = "Btn_Frame"
        Me.Btn_Frame.Padding = New System.Windows.Forms.Padding(3, 2, 11, 2)
        Me.Btn_Frame.popupHelper = Nothing
        Me.Btn_Frame.SeparatorColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.Btn_Frame.Size = New System.Drawing.Size(100, 28)
        Me.Btn_Frame.TabIndex = 1
        Me.Btn_Frame.Tag = ""
        Me.Btn_Frame.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Btn_Frame.UseVisualStyleBackColor = True
        '
        'HeadingUnderline1
        '
        Me.HeadingUnderline1.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeadingUnderline1.LabelText = "Dot Style"
        Me.HeadingUnderline1.Location = New System.Drawing.Point(0, 0)
        Me.HeadingUnderline1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.HeadingUnderline1.Name = "HeadingUnderline1"
        Me.HeadingUnderline1.Size = New System.Drawing.Size(392, 21)
        Me.HeadingUnderline1.TabIndex = 0
        '
        'Check_Frame
        '
        Me.Check_Frame.AutoSize = True
        Me.Check_Frame.Location = New System.Drawing.Point(8, 79)
        Me.Check_Frame.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Check_Frame.Name = "Check_Frame"
        Me.Check_Frame.Size = New System.Drawing.Size(67, 20)
        Me.Check_Frame.TabIndex = 3
        Me.Check_Frame.Tag = "ShowFill"
        Me.Check_Frame.Text = "Shade"
        Me.Check_Frame.UseVisualStyleBackColor = True
        '
        'PanelNC7
        '
        Me.PanelNC7.Controls.Add(Me.Label6)
        Me.PanelNC7.Controls.Add(Me.DropDown_Position)
        Me.PanelNC7.Controls.Add(Me.Label5)
        Me.PanelNC7.Controls.Add(Me.HeadingUnderline3)
        Me.PanelNC7.Controls.Add(Me.Label124)
        Me.PanelNC7.Controls.Add(Me.Spin_MarginInside)
        Me.PanelNC7.Controls.Add(Me.Spin_Width)
        Me.PanelNC7.Controls.Add(Me.Label2)
        Me.PanelNC7.Controls.Add(Me.Label1)
        Me.PanelNC7.Controls.Add(Me.Spin_MarginOutside)
        Me.PanelNC7.Location = New System.Drawing.Point(10, 10)
        Me.PanelNC7.Name = "PanelNC7"
        Me.PanelNC7.Size = New System.Drawing.Size(392, 125)
        Me.PanelNC7.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(241, 100)
        Me.Label6.Margin = New System.Windows.Forms.Padding(3)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(42, 16)
        Me.Label6.TabIndex = 1238
        Me.Label6.Text = "Offset:"
        '
        'DropDown_Position
        '
        Me.DropDown_Position.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DropDown_Position.FormattingEnabled = True
        Me.DropDown_Position.Items.AddRange(New Object() {"Center", "Top", "Left", "Right", "Bottom", "Cell", "Group", "Row", "Column", "Options", "Area", "Sub-group", "Sub-area", "Plot", "Safe Area", "Title Area", "Character", ""})
        Me.DropDown_Position.Location = New System.Drawing.Point(86, 31)
        Me.DropDown_Position.Margin = New System.Windows.Forms.Padding(5)
        Me.DropDown_Position.Name = "DropDown_Position"
        Me.DropDown_Position.Size = New System.Drawing.Size(76, 24)
        Me.DropDown_Position.TabIndex = 1
        Me.DropDown_Position.Tag = "Center"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(5, 34)
        Me.Label5.Margin = New System.Windows.Forms.Padding(3)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(57, 16)
        Me.Label5.TabIndex = 1227
        Me.Label5.Text = "Position:"
        '
        'HeadingUnderline3
        '
        Me.HeadingUnderline3.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeadingUnderline3.LabelText = "Dots"
        Me.HeadingUnderline3.Location = New System.Drawing.Point(0, 0)
        Me.HeadingUnderline3.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.HeadingUnderline3.Name = "HeadingUnderline3"
        Me.HeadingUnderline3.Size = New System.Drawing.Size(392, 21)
        Me.HeadingUnderline3.TabIndex = 0
        '
        'Label124
        '
        Me.Label124.AutoSize = True
        Me.Label124.Location = New System.Drawing.Point(5, 67)
        Me.Label124.Margin = New System.Windows.Forms.Padding(3)
        Me.Label124.Name = "Label124"
        Me.Label124.Size = New System.Drawing.Size(74, 16)
        Me.Label124.TabIndex = 1206
        Me.Label124.Text = "Width:"
        '
        'Spin_MarginInside
        '
        Me.Spin_MarginInside.Location = New System.Drawing.Point(289, 98)
        Me.Spin_MarginInside.Margin = New System.Windows.Forms.Padding(5)
        Me.Spin_MarginInside.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.Spin_MarginInside.Name = "Spin_MarginInside"
        Me.Spin_MarginInside.Size = New System.Drawing.Size(47, 24)
        Me.Spin_MarginInside.TabIndex = 4
        Me.Spin_MarginInside.Tag = "MarginInside"
        Me.Spin_MarginInside.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'Spin_Width
        '
        Me.Spin_Width.Location = New System.Drawing.Point(86, 65)
        Me.Spin_Width.Margin = New System.Windows.Forms.Padding(5)
        Me.Spin_Width.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.Spin_Width.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.Spin_Width.Name = "Spin_Width"
        Me.Spin_Width.Size = New System.Drawing.Size(47, 24)
        Me.Spin_Width.TabIndex = 2
        Me.Spin_Width.Tag = "MarginInside"
        Me.Spin_Width.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(135, 100)
        Me.Label2.Margin = New System.Windows.Forms.Padding(3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(34, 16)
        Me.Label2.TabIndex = 1221
        Me.Label2.Text = "Gap:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 100)
        Me.Label1.Margin = New System.Windows.Forms.Padding(3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(124, 16)
        Me.Label1.TabIndex = 1219
        Me.Label1.Text = "Gap from inside text:"
        '
        'Spin_MarginOutside
        '
        Me.Spin_MarginOutside.Location = New System.Drawing.Point(175, 98)
        Me.Spin_MarginOutside.Margin = New System.Windows.Forms.Padding(5)
        Me.Spin_MarginOutside.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.Spin_MarginOutside.Name = "Spin_MarginOutside"
        Me.Spin_MarginOutside.Size = New System.Drawing.Size(47, 24)
        Me.Spin_MarginOutside.TabIndex = 3
        Me.Spin_MarginOutside.Tag = "MarginOutside"
        Me.Spin_MarginOutside.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'PanelBlueBorder3
        '
        Me.PanelBlueBorder3.Controls.Add(Me.PanelNC10)
        Me.PanelBlueBorder3.Location = New System.Drawing.Point(0, 0)
        Me.PanelBlueBorder3.Name = "PanelBlueBorder3"
        Me.PanelBlueBorder3.Padding = New System.Windows.Forms.Padding(1)
        Me.PanelBlueBorder3.Size = New System.Drawing.Size(206, 476)
        Me.PanelBlueBorder3.TabIndex = 1
        '
        'PanelNC10
        '
        Me.PanelNC10.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(251, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.PanelNC10.Controls.Add(Me.RichTextBox_Notes)
        Me.PanelNC10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelNC10.Location = New System.Drawing.Point(1, 1)
        Me.PanelNC10.Name = "PanelNC10"
        Me.PanelNC10.Padding = New System.Windows.Forms.Padding(5)
        Me.PanelNC10.Size = New System.Drawing.Size(204, 474)
        Me.PanelNC10.TabIndex = 1
        '
        'RichTextBox_Notes
        '
        Me.RichTextBox_Notes.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(251, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.RichTextBox_Notes.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RichTextBox_Notes.DetectUrls = False
        Me.RichTextBox_Notes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RichTextBox_Notes.Location = New System.Drawing.Point(5, 5)
        Me.RichTextBox_Notes.Name = "RichTextBox_Notes"
        Me.RichTextBox_Notes.ReadOnly = True
        Me.RichTextBox_Notes.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.RichTextBox_Notes.Size = New System.Drawing.Size(194, 464)
        Me.RichTextBox_Notes.TabIndex = 0
        Me.RichTextBox_Notes.TabStop = False
        Me.RichTextBox_Notes.Text = ""
        '
        'PanelNC1
        '
        Me.PanelNC1.Controls.Add(Me.OkBtn)
        Me.PanelNC1.Controls.Add(Me.CancelBtn)
        Me.PanelNC1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelNC1.Location = New System.Drawing.Point(5, 481)
        Me.PanelNC1.Name = "PanelNC1"
        Me.PanelNC1.Size = New System.Drawing.Size(637, 45)
        Me.PanelNC1.TabIndex = 1
        '
        'OkBtn
        '
        Me.OkBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OkBtn.Location = New System.Drawing.Point(432, 5)
        Me.OkBtn.Margin = New System.Windows.Forms.Padding(5)
        Me.OkBtn.Name = "OkBtn"
        Me.OkBtn.Size = New System.Drawing.Size(100, 35)
        Me.OkBtn.TabIndex = 1
        Me.OkBtn.Text = "&Save Changes"
        Me.OkBtn.UseVisualStyleBackColor = True
        '
        'CancelBtn
        '
        Me.CancelBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelBtn.Location = New System.Drawing.Point(537, 5)
        Me.CancelBtn.Margin = New System.Windows.Forms.Padding(5)
        Me.CancelBtn.Name = "CancelBtn"
        Me.CancelBtn.Size = New System.Drawing.Size(100, 35)
        Me.CancelBtn.TabIndex = 2
        Me.CancelBtn.Text = "&Close"
        Me.CancelBtn.UseVisualStyleBackColor = True
        '
        'BorderDotFrm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(647, 526)
        Me.Controls.Add(Me.PanelFormBack1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BorderDotFrm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Dot Format"
        Me.PanelFormBack1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.PanelBlueBorder1.ResumeLayout(False)
        Me.PanelNC5.ResumeLayout(False)
        Me.PanelNC6.ResumeLayout(False)
        Me.PanelNC3.ResumeLayout(False)
        Me.PanelNC9.ResumeLayout(False)
        Me.PanelNC9.PerformLayout()
        Me.PanelNC4.ResumeLayout(False)
        CType(Me.Spin_Space, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Spin_DotSize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Spin_DotTransparency, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelNC8.ResumeLayout(False)
        Me.PanelNC8.PerformLayout()
        Me.PanelNC2.ResumeLayout(False)
        Me.PanelNC2.PerformLayout()
        Me.PanelNC109.ResumeLayout(False)
        Me.PanelNC109.PerformLayout()
        CType(Me.Spin_FillTransparency, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelNC107.ResumeLayout(False)
        Me.PanelNC7.ResumeLayout(False)
        Me.PanelNC7.PerformLayout()
        CType(Me.Spin_MarginInside, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Spin_Width, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Spin_MarginOutside, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelBlueBorder3.ResumeLayout(False)
        Me.PanelNC10.ResumeLayout(False)
        Me.PanelNC1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelFormBack1 As Global.Controls.PanelFormBack
    Friend WithEvents PanelBlueBorder1 As Global.Controls.PanelBlueBorder
    Friend WithEvents PanelNC5 As Global.Controls.PanelNC
    Friend WithEvents PanelNC6 As Global.Controls.PanelNC
    Friend WithEvents PanelNC1 As Global.Controls.PanelNC
    Friend WithEvents OkBtn As Global.Controls.ButtonNC
    Friend WithEvents CancelBtn As Global.Controls.ButtonNC
    Friend WithEvents Spin_DotTransparency As Global.Controls.SpinBoxNC
    Friend WithEvents Label166 As Global.Controls.LabelNC
    Friend WithEvents Label118 As Global.Controls.LabelNC
    Friend WithEvents Label124 As Global.Controls.LabelNC
    Friend WithEvents Label127 As Global.Controls.LabelNC
    Friend WithEvents PanelNC2 As Global.Controls.PanelNC
    Friend WithEvents HeadingUnderline1 As Global.Controls.HeadingUnderline
    Friend WithEvents PanelNC3 As Global.Controls.PanelNC
    Friend WithEvents Spin_DotSize As Global.Controls.SpinBoxNC
    Friend WithEvents Spin_Width As Global.Controls.SpinBoxNC
    Friend WithEvents PanelNC109 As Global.Controls.PanelNC
    Friend WithEvents Btn_Fill As Global.Controls.SplitButton
    Friend WithEvents Label157 As Global.Controls.LabelNC
    Friend WithEvents Spin_FillTransparency As Global.Controls.SpinBoxNC
    Friend WithEvents Check_Fill As Global.Controls.CheckBoxNC
    Friend WithEvents PanelNC107 As Global.Controls.PanelNC
    Friend WithEvents Btn_Frame As Global.Controls.SplitButton
    Friend WithEvents Check_Frame As Global.Controls.CheckBoxNC
    Friend WithEvents Spin_MarginOutside As Global.Controls.SpinBoxNC
    Friend WithEvents Label1 As Global.Controls.LabelNC
    Friend WithEvents Spin_MarginInside As Global.Controls.SpinBoxNC
    Friend WithEvents Label2 As Global.Controls.LabelNC
    Friend WithEvents Spin_Space As Global.Controls.SpinBoxNC
    Friend WithEvents Label3 As Global.Controls.LabelNC
    Friend WithEvents DropDown_DotStyle As Global.Controls.ComboBoxNC
    Friend WithEvents Label4 As Global.Controls.LabelNC
    Friend WithEvents PanelNC4 As Global.Controls.PanelNC
    Friend WithEvents Btn_DotFill As Global.Controls.SplitButton
    Friend WithEvents PanelNC7 As Global.Controls.PanelNC
    Friend WithEvents HeadingUnderline3 As Global.Controls.HeadingUnderline
    Friend WithEvents Label5 As Global.Controls.LabelNC
    Friend WithEvents DropDown_Position As Global.Controls.ComboBoxNC
    Friend WithEvents Label6 As Global.Controls.LabelNC
    Friend WithEvents DropDown_GroupType As Global.Controls.ComboBoxNC
    Friend WithEvents Label8 As Global.Controls.LabelNC
    Friend WithEvents Check_UseGroup As Global.Controls.CheckBoxNC
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents PanelBlueBorder3 As Global.Controls.PanelBlueBorder
    Friend WithEvents RichTextBox_Notes As System.Windows.Forms.RichTextBox
    Friend WithEvents HeadingUnderline2 As Global.Controls.HeadingUnderline
    Friend WithEvents PanelNC9 As Global.Controls.PanelNC
    Friend WithEvents PanelNC8 As Global.Controls.PanelNC
    Friend WithEvents PanelNC10 As Global.Controls.PanelNC
End Class
End Namespace
