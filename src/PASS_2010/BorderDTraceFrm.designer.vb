Imports System.Windows.Forms
Namespace PASS_2010
Partial Class BorderDTraceFrm
    Inherits System.Windows.Forms.Form


    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PanelFormBack = New Global.Controls.PanelFormBack()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.PanelBlueBorder = New Global.Controls.PanelBlueBorder()
        Me.PanelNC1 = New Global.Controls.PanelNC()
        Me.PanelNC2 = New Global.Controls.PanelNC()
        Me.PanelNC4 = New Global.Controls.PanelNC()
        Me.DropDownFillPolyType = New Global.Controls.ComboBoxNC()
        Me.Label1 = New Global.Controls.LabelNC()
        Me.DropDownDTraceType = New Global.Controls.ComboBoxNC()
        Me.Label6 = New Global.Controls.LabelNC()
        Me.ComboBoxNC2 = New Global.Controls.ComboBoxNC()
        Me.PanelNC10 = New Global.Controls.PanelNC()
        Me.CheckUseGroupFill = New Global.Controls.CheckBoxNC()
        Me.PanelNC9 = New Global.Controls.PanelNC()
        Me.SplitButton2 = New Global.Controls.SplitButton()
        Me.LabelNC3 = New Global.Controls.LabelNC()
        Me.SpinBoxNC1 = New Global.Controls.SpinBoxNC()
        Me.CheckBoxNC2 = New Global.Controls.CheckBoxNC()
        Me.PanelNC3 = New Global.Controls.PanelNC()
        Me.CheckUseGroupOutline = New Global.Controls.CheckBoxNC()
        Me.SplitButton1 = New Global.Controls.SplitButton()
        Me.CheckBoxNC1 = New Global.Controls.CheckBoxNC()
        Me.LabelNC1 = New Global.Controls.LabelNC()
        Me.LabelNC4 = New Global.Controls.LabelNC()
        Me.LabelNC2 = New Global.Controls.LabelNC()
        Me.SpinBoxNC2 = New Global.Controls.SpinBoxNC()
        Me.HeadingUnderline1 = New Global.Controls.HeadingUnderline()
        Me.SpinBoxNC3 = New Global.Controls.SpinBoxNC()
        Me.PanelNC5 = New Global.Controls.PanelNC()
        Me.CheckShowBaseOnly = New Global.Controls.CheckBoxNC()
        Me.PanelNC6 = New Global.Controls.PanelNC()
        Me.SplitButton3 = New Global.Controls.SplitButton()
        Me.LabelNC7 = New Global.Controls.LabelNC()
        Me.SpinBoxNC6 = New Global.Controls.SpinBoxNC()
        Me.CheckBoxNC3 = New Global.Controls.CheckBoxNC()
        Me.PanelNC7 = New Global.Controls.PanelNC()
        Me.SplitButton4 = New Global.Controls.SplitButton()
        Me.CheckBoxNC4 = New Global.Controls.CheckBoxNC()
        Me.HeadingUnderline2 = New Global.Controls.HeadingUnderline()
        Me.PanelNC11 = New Global.Controls.PanelNC()
        Me.LabelNC10 = New Global.Controls.LabelNC()
        Me.ComboBoxNC1 = New Global.Controls.ComboBoxNC()
        Me.SpinBoxNC4 = New Global.Controls.SpinBoxNC()
        Me.LabelNC9 = New Global.Controls.LabelNC()
        Me.LabelNC5 = New Global.Controls.LabelNC()
        Me.LabelNC8 = New Global.Controls.LabelNC()
        Me.SpinBoxNC7 = New Global.Controls.SpinBoxNC()
        Me.SpinBoxNC5 = New Global.Controls.SpinBoxNC()
        Me.LabelNC6 = New Global.Controls.LabelNC()
        Me.HeadingUnderline3 = New Global.Controls.HeadingUnderline()
        Me.PanelBlueBorder3 = New Global.Controls.PanelBlueBorder()
        Me.PanelNC17 = New Global.Controls.PanelNC()
        Me.RichTextBoxNotes = New System.Windows.Forms.RichTextBox()
        Me.PanelNC8 = New Global.Controls.PanelNC()
        Me.ButtonNC1 = New Global.Controls.ButtonNC()
        Me.ButtonNC2 = New Global.Controls.ButtonNC()
        Me.PanelFormBack.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.PanelBlueBorder.SuspendLayout()
        Me.PanelNC1.SuspendLayout()
        Me.PanelNC2.SuspendLayout()
        Me.PanelNC4.SuspendLayout()
        Me.PanelNC10.SuspendLayout()
        Me.PanelNC9.SuspendLayout()
        CType(Me.SpinBoxNC1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelNC3.SuspendLayout()
        CType(Me.SpinBoxNC2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpinBoxNC3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelNC5.SuspendLayout()
        Me.PanelNC6.SuspendLayout()
        CType(Me.SpinBoxNC6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelNC7.SuspendLayout()
        Me.PanelNC11.SuspendLayout()
        CType(Me.SpinBoxNC4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpinBoxNC7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpinBoxNC5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelBlueBorder3.SuspendLayout()
        Me.PanelNC17.SuspendLayout()
        Me.PanelNC8.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelFormBack
        '
        Me.PanelFormBack.Controls.Add(Me.SplitContainer1)
        Me.PanelFormBack.Controls.Add(Me.PanelNC8)
        Me.PanelFormBack.Location = New System.Drawing.Point(0, 0)
        Me.PanelFormBack.Name = Charting.StringTable5.GetResourceId(182)
        Me.PanelFormBack.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.PanelFormBack.Size = New System.Drawing.Size(678, 623)
        Me.PanelFormBack.TabIndex = 0
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(5, 5)
        Me.SplitContainer1.Name = Charting.StringTable5.GetResourceId(7674)
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.AutoScroll = True
        Me.SplitContainer1.Panel1.Controls.Add(Me.PanelBlueBorder)
        Me.SplitContainer1.Panel1MinSize = 0
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.PanelBlueBorder3)
        Me.SplitContainer1.Panel2MinSize = 0
        Me.SplitContainer1.Size = New System.Drawing.Size(668, 573)
        Me.SplitContainer1.SplitterDistance = 459
        Me.SplitContainer1.SplitterWidth = 5
        Me.SplitContainer1.TabIndex = 0
        Me.SplitContainer1.TabStop = False
        '
        'PanelBlueBorder
        '
        Me.PanelBlueBorder.Controls.Add(Me.PanelNC1)
        Me.PanelBlueBorder.Location = New System.Drawing.Point(0, 0)
        Me.PanelBlueBorder.Name = Charting.StringTable5.GetResourceId(211)
        Me.PanelBlueBorder.Padding = New System.Windows.Forms.Padding(1)
        Me.PanelBlueBorder.Size = New System.Drawing.Size(459, 573)
        Me.PanelBlueBorder.TabIndex = 2
        '
        'PanelNC1
        '
        Me.PanelNC1.BackColor = System.Drawing.Color.White
        Me.PanelNC1.Controls.Add(Me.PanelNC2)
        Me.PanelNC1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelNC1.Location = New System.Drawing.Point(1, 1)
        Me.PanelNC1.Name = Charting.StringTable5.GetResourceId(2585)
        Me.PanelNC1.Size = New System.Drawing.Size(457, 571)
        Me.PanelNC1.TabIndex = 1
        '
        'PanelNC2
        '
        Me.PanelNC2.AutoScroll = True
        Me.PanelNC2.Controls.Add(Me.PanelNC4)
        Me.PanelNC2.Controls.Add(Me.PanelNC5)
        Me.PanelNC2.Controls.Add(Me.PanelNC11)
        Me.PanelNC2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelNC2.Location = New System.Drawing.Point(0, 0)
        Me.PanelNC2.Name = Charting.StringTable5.GetResourceId(2602)
        Me.PanelNC2.Padding = New System.Windows.Forms.Padding(15, 20, 15, 0)
        Me.PanelNC2.Size = New System.Drawing.Size(457, 571)
        Me.PanelNC2.TabIndex = 0
        '
        'PanelNC4
        '
        Me.PanelNC4.Controls.Add(Me.DropDownFillPolyType)
        Me.PanelNC4.Controls.Add(Me.Label1)
        Me.PanelNC4.Controls.Add(Me.DropDownDTraceType)
        Me.PanelNC4.Controls.Add(Me.Label6)
        Me.PanelNC4.Controls.Add(Me.ComboBoxNC2)
        Me.PanelNC4.Controls.Add(Me.PanelNC10)
        Me.PanelNC4.Controls.Add(Me.CheckBoxNC2)
        Me.PanelNC4.Controls.Add(Me.PanelNC3)
        Me.PanelNC4.Controls.Add(Me.CheckBoxNC1)
        Me.PanelNC4.Controls.Add(Me.LabelNC1)
        Me.PanelNC4.Controls.Add(Me.LabelNC4)
        Me.PanelNC4.Controls.Add(Me.LabelNC2)
        Me.PanelNC4.Controls.Add(Me.SpinBoxNC2)
        Me.PanelNC4.Controls.Add(Me.HeadingUnderline1)
        Me.PanelNC4.Controls.Add(Me.SpinBoxNC3)
        Me.PanelNC4.Location = New System.Drawing.Point(10, 260)
        Me.PanelNC4.Name = Charting.StringTable5.GetResourceId(5691)
        Me.PanelNC4.Size = New System.Drawing.Size(425, 288)
        Me.PanelNC4.TabIndex = 2
        '
        'DropDownFillPolyType
        '
        Me.DropDownFillPolyType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DropDownFillPolyType.FormattingEnabled = True
        Me.DropDownFillPolyType.Items.AddRange(New Object() {Charting.StringTable5.GetResourceId(9067), Charting.StringTable5.GetResourceId(9076), Charting.StringTable5.GetResourceId(9079), Charting.StringTable5.GetResourceId(9082), Charting.StringTable5.GetResourceId(1952), Charting.StringTable5.GetResourceId(9085), Charting.StringTable5.GetResourceId(8909), Charting.StringTable5.GetResourceId(7909), Charting.StringTable5.GetResourceId(9088), Charting.StringTable5.GetResourceId(1955), Charting.StringTable5.GetResourceId(9091), Charting.StringTable5.GetResourceId(1960), Charting.StringTable5.GetResourceId(1965), Charting.StringTable5.GetResourceId(8434), Charting.StringTable5.GetResourceId(9096), Charting.StringTable5.GetResourceId(1970), Charting.StringTable5.GetResourceId(9101), Charting.StringTable5.GetResourceId(1975)})
        Me.DropDownFillPolyType.Location = New System.Drawing.Point(86, 98)
        Me.DropDownFillPolyType.Margin = New System.Windows.Forms.Padding(5)
        Me.DropDownFillPolyType.Name = Charting.StringTable5.GetResourceId(10813)
        Me.DropDownFillPolyType.Size = New System.Drawing.Size(142, 24)
        Me.DropDownFillPolyType.TabIndex = 6
        Me.DropDownFillPolyType.Tag = Charting.StringTable5.GetResourceId(10856)
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 101)
        Me.Label1.Margin = New System.Windows.Forms.Padding(5)
        Me.Label1.Name = Charting.StringTable5.GetResourceId(6696)
        Me.Label1.Size = New System.Drawing.Size(46, 16)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = Charting.StringTable5.GetResourceId(10861)
        '
        'DropDownDTraceType
        '
        Me.DropDownDTraceType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DropDownDTraceType.FormattingEnabled = True
        Me.DropDownDTraceType.Items.AddRange(New Object() {Charting.StringTable5.GetResourceId(9067), Charting.StringTable5.GetResourceId(9076), Charting.StringTable5.GetResourceId(9079), Charting.StringTable5.GetResourceId(9082), Charting.StringTable5.GetResourceId(1952), Charting.StringTable5.GetResourceId(9085), Charting.StringTable5.GetResourceId(8909), Charting.StringTable5.GetResourceId(7909), Charting.StringTable5.GetResourceId(9088), Charting.StringTable5.GetResourceId(1955), Charting.StringTable5.GetResourceId(9091), Charting.StringTable5.GetResourceId(1960), Charting.StringTable5.GetResourceId(1965), Charting.StringTable5.GetResourceId(8434), Charting.StringTable5.GetResourceId(9096), Charting.StringTable5.GetResourceId(1970), Charting.StringTable5.GetResourceId(9101), Charting.StringTable5.GetResourceId(1975)})
        Me.DropDownDTraceType.Location = New System.Drawing.Point(87, 31)
        Me.DropDownDTraceType.Margin = New System.Windows.Forms.Padding(5)
        Me.DropDownDTraceType.Name = Charting.StringTable5.GetResourceId(10874)
        Me.DropDownDTraceType.Size = New System.Drawing.Size(80, 24)
        Me.DropDownDTraceType.TabIndex = 2
        Me.DropDownDTraceType.Tag = Charting.StringTable5.GetResourceId(10913)
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(5, 34)
        Me.Label6.Margin = New System.Windows.Forms.Padding(5)
        Me.Label6.Name = Charting.StringTable5.GetResourceId(6212)
        Me.Label6.Size = New System.Drawing.Size(53, 16)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = Charting.StringTable5.GetResourceId(9143)
        '
        'ComboBoxNC2
        '
        Me.ComboBoxNC2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxNC2.FormattingEnabled = True
        Me.ComboBoxNC2.Items.AddRange(New Object() {Charting.StringTable5.GetResourceId(9067), Charting.StringTable5.GetResourceId(9076), Charting.StringTable5.GetResourceId(9079), Charting.StringTable5.GetResourceId(9082), Charting.StringTable5.GetResourceId(1952), Charting.StringTable5.GetResourceId(9085), Charting.StringTable5.GetResourceId(8909), Charting.StringTable5.GetResourceId(7909), Charting.StringTable5.GetResourceId(9088), Charting.StringTable5.GetResourceId(1955), Charting.StringTable5.GetResourceId(9091), Charting.StringTable5.GetResourceId(1960), Charting.StringTable5.GetResourceId(1965), Charting.StringTable5.GetResourceId(8434), Charting.StringTable5.GetResourceId(9096), Charting.StringTable5.GetResourceId(1970), Charting.StringTable5.GetResourceId(9101), Charting.StringTable5.GetResourceId(1975)})
        Me.ComboBoxNC2.Location = New System.Drawing.Point(87, 64)
        Me.ComboBoxNC2.Margin = New System.Windows.Forms.Padding(5)
        Me.ComboBoxNC2.Name = Charting.StringTable5.GetResourceId(10918)
        Me.ComboBoxNC2.Size = New System.Drawing.Size(140, 24)
        Me.ComboBoxNC2.TabIndex = 4
        Me.ComboBoxNC2.Tag = Charting.StringTable5.GetResourceId(9091)
        '
        'PanelNC10
        '
        Me.PanelNC10.Controls.Add(Me.CheckUseGroupFill)
        Me.PanelNC10.Controls.Add(Me.PanelNC9)
        Me.PanelNC10.Controls.Add(Me.LabelNC3)
        Me.PanelNC10.Controls.Add(Me.SpinBoxNC1)
        Me.PanelNC10.Location = New System.Drawing.Point(84, 131)
        Me.PanelNC10.Name = Charting.StringTable5.GetResourceId(9496)
        Me.PanelNC10.Size = New System.Drawing.Size(336, 44)
        Me.PanelNC10.TabIndex = 8
        '
        'CheckUseGroupFill
        '
        Me.CheckUseGroupFill.AutoSize = True
        Me.CheckUseGroupFill.Location = New System.Drawing.Point(2, 11)
        Me.CheckUseGroupFill.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CheckUseGroupFill.Name = Charting.StringTable5.GetResourceId(8827)
        Me.CheckUseGroupFill.Size = New System.Drawing.Size(109, 20)
        Me.CheckUseGroupFill.TabIndex = 0
        Me.CheckUseGroupFill.Tag = Charting.StringTable5.GetResourceId(8864)
        Me.CheckUseGroupFill.Text = Charting.StringTable5.GetResourceId(8554)
        Me.CheckUseGroupFill.UseVisualStyleBackColor = True
        '
        'PanelNC9
        '
        Me.PanelNC9.Controls.Add(Me.SplitButton2)
        Me.PanelNC9.Location = New System.Drawing.Point(117, 2)
        Me.PanelNC9.Name = Charting.StringTable5.GetResourceId(6450)
        Me.PanelNC9.Size = New System.Drawing.Size(61, 38)
        Me.PanelNC9.TabIndex = 1
        '
        'SplitButton2
        '
        Me.SplitButton2.ButtonCount = 36
        Me.SplitButton2.ButtonHeight = 30
        Me.SplitButton2.ButtonTextColor = System.Drawing.SystemColors.ControlText
        Me.SplitButton2.ButtonWidth = 30
        Me.SplitButton2.ColumnCount = 9
        Me.SplitButton2.CustomButtonShow = True
        Me.SplitButton2.CustomButtonText = Charting.StringTable5.GetResourceId(6510)
        Me.SplitButton2.Location = New System.Drawing.Point(0, 0)
        Me.SplitButton2.Margin = New System.Windows.Forms.Padding(5)
        Me.SplitButton2.Name = Charting.StringTable5.GetResourceId(10947)
        Me.SplitButton2.Padding = New System.Windows.Forms.Padding(4)
        Me.SplitButton2.popupHelper = Nothing
        Me.SplitButton2.Size = New System.Drawing.Size(56, 36)
        Me.SplitButton2.TabIndex = 0
        Me.SplitButton2.Tag = Charting.StringTable5.GetResourceId(8909)
        Me.SplitButton2.UseVisualStyleBackColor = True
        '
        'LabelNC3
        '
        Me.LabelNC3.AutoSize = True
        Me.LabelNC3.Location = New System.Drawing.Point(187, 12)
        Me.LabelNC3.Margin = New System.Windows.Forms.Padding(5)
        Me.LabelNC3.Name = Charting.StringTable5.GetResourceId(10968)
        Me.LabelNC3.Size = New System.Drawing.Size(91, 16)
        Me.LabelNC3.TabIndex = 2
        Me.LabelNC3.Text = Charting.StringTable5.GetResourceId(6185)
        '
        'SpinBoxNC1
        '
        Me.SpinBoxNC1.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.SpinBoxNC1.Location = New System.Drawing.Point(286, 10)
        Me.SpinBoxNC1.Margin = New System.Windows.Forms.Padding(5)
        Me.SpinBoxNC1.Name = Charting.StringTable5.GetResourceId(10981)
        Me.SpinBoxNC1.Size = New System.Drawing.Size(47, 24)
        Me.SpinBoxNC1.TabIndex = 3
        Me.SpinBoxNC1.Tag = Charting.StringTable5.GetResourceId(7909)
        '
        'CheckBoxNC2
        '
        Me.CheckBoxNC2.AutoSize = True
        Me.CheckBoxNC2.Location = New System.Drawing.Point(8, 142)
        Me.CheckBoxNC2.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CheckBoxNC2.Name = Charting.StringTable5.GetResourceId(11028)
        Me.CheckBoxNC2.Size = New System.Drawing.Size(46, 20)
        Me.CheckBoxNC2.TabIndex = 7
        Me.CheckBoxNC2.Tag = Charting.StringTable5.GetResourceId(9096)
        Me.CheckBoxNC2.Text = Charting.StringTable5.GetResourceId(8713)
        Me.CheckBoxNC2.UseVisualStyleBackColor = True
        '
        'PanelNC3
        '
        Me.PanelNC3.Controls.Add(Me.CheckUseGroupOutline)
        Me.PanelNC3.Controls.Add(Me.SplitButton1)
        Me.PanelNC3.Location = New System.Drawing.Point(86, 186)
        Me.PanelNC3.Name = Charting.StringTable5.GetResourceId(1452)
        Me.PanelNC3.Size = New System.Drawing.Size(243, 36)
        Me.PanelNC3.TabIndex = 10
        '
        'CheckUseGroupOutline
        '
        Me.CheckUseGroupOutline.AutoSize = True
        Me.CheckUseGroupOutline.Location = New System.Drawing.Point(124, 5)
        Me.CheckUseGroupOutline.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CheckUseGroupOutline.Name = Charting.StringTable5.GetResourceId(11053)
        Me.CheckUseGroupOutline.Size = New System.Drawing.Size(109, 20)
        Me.CheckUseGroupOutline.TabIndex = 1
        Me.CheckUseGroupOutline.Tag = Charting.StringTable5.GetResourceId(11096)
        Me.CheckUseGroupOutline.Text = Charting.StringTable5.GetResourceId(8554)
        Me.CheckUseGroupOutline.UseVisualStyleBackColor = True
        '
        'SplitButton1
        '
        Me.SplitButton1.ButtonCount = 60
        Me.SplitButton1.ButtonHeight = 0
        Me.SplitButton1.ButtonTextColor = System.Drawing.Color.DarkBlue
        Me.SplitButton1.ButtonWidth = 0
        Me.SplitButton1.ColumnCount = 10
        Me.SplitButton1.CustomButtonShow = True
        Me.SplitButton1.CustomButtonText = Charting.StringTable5.GetResourceId(6044)
        Me.SplitButton1.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(89, Byte), Integer))
        Me.SplitButton1.LabelBackgroundColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.SplitButton1.LabelForeColor = System.Drawing.Color.DarkBlue
        Me.SplitButton1.LabelLayoutString = Charting.StringTable5.GetResourceId(6081)
        Me.SplitButton1.LabelTextString = Charting.StringTable5.GetResourceId(6088)
        Me.SplitButton1.Location = New System.Drawing.Point(0, 0)
        Me.SplitButton1.Margin = New System.Windows.Forms.Padding(5)
        Me.SplitButton1.Name = Charting.StringTable5.GetResourceId(11101)
        Me.SplitButton1.Padding = New System.Windows.Forms.Padding(3, 2, 11, 2)
        Me.SplitButton1.popupHelper = Nothing
        Me.SplitButton1.SeparatorColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.SplitButton1.Size = New System.Drawing.Size(100, 28)
        Me.SplitButton1.TabIndex = 0
        Me.SplitButton1.Tag = Charting.StringTable5.GetResourceId(8608)
        Me.SplitButton1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.SplitButton1.UseVisualStyleBackColor = True
        '
        'CheckBoxNC1
        '
        Me.CheckBoxNC1.AutoSize = True
        Me.CheckBoxNC1.Location = New System.Drawing.Point(8, 191)
        Me.CheckBoxNC1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CheckBoxNC1.Name = Charting.StringTable5.GetResourceId(11124)
        Me.CheckBoxNC1.Size = New System.Drawing.Size(53, 20)
        Me.CheckBoxNC1.TabIndex = 9
        Me.CheckBoxNC1.Tag = Charting.StringTable5.GetResourceId(11151)
        Me.CheckBoxNC1.Text = Charting.StringTable5.GetResourceId(11156)
        Me.CheckBoxNC1.UseVisualStyleBackColor = True
        '
        'LabelNC1
        '
        Me.LabelNC1.AutoSize = True
        Me.LabelNC1.Location = New System.Drawing.Point(5, 260)
        Me.LabelNC1.Margin = New System.Windows.Forms.Padding(5)
        Me.LabelNC1.Name = Charting.StringTable5.GetResourceId(8170)
        Me.LabelNC1.Size = New System.Drawing.Size(223, 16)
        Me.LabelNC1.TabIndex = 13
        Me.LabelNC1.Text = Charting.StringTable5.GetResourceId(11165)
        '
        'LabelNC4
        '
        Me.LabelNC4.AutoSize = True
        Me.LabelNC4.Location = New System.Drawing.Point(5, 67)
        Me.LabelNC4.Margin = New System.Windows.Forms.Padding(5)
        Me.LabelNC4.Name = Charting.StringTable5.GetResourceId(6561)
        Me.LabelNC4.Size = New System.Drawing.Size(72, 16)
        Me.LabelNC4.TabIndex = 3
        Me.LabelNC4.Text = Charting.StringTable5.GetResourceId(11240)
        '
        'LabelNC2
        '
        Me.LabelNC2.AutoSize = True
        Me.LabelNC2.Location = New System.Drawing.Point(5, 232)
        Me.LabelNC2.Margin = New System.Windows.Forms.Padding(5)
        Me.LabelNC2.Name = Charting.StringTable5.GetResourceId(11261)
        Me.LabelNC2.Size = New System.Drawing.Size(177, 16)
        Me.LabelNC2.TabIndex = 11
        Me.LabelNC2.Text = Charting.StringTable5.GetResourceId(11276)
        '
        'SpinBoxNC2
        '
        Me.SpinBoxNC2.Location = New System.Drawing.Point(239, 230)
        Me.SpinBoxNC2.Margin = New System.Windows.Forms.Padding(5)
        Me.SpinBoxNC2.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.SpinBoxNC2.Minimum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.SpinBoxNC2.Name = Charting.StringTable5.GetResourceId(11335)
        Me.SpinBoxNC2.Size = New System.Drawing.Size(56, 24)
        Me.SpinBoxNC2.TabIndex = 12
        Me.SpinBoxNC2.Tag = Charting.StringTable5.GetResourceId(11362)
        Me.SpinBoxNC2.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'HeadingUnderline1
        '
        Me.HeadingUnderline1.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeadingUnderline1.LabelText = Charting.StringTable5.GetResourceId(11367)
        Me.HeadingUnderline1.Location = New System.Drawing.Point(0, 0)
        Me.HeadingUnderline1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.HeadingUnderline1.Name = Charting.StringTable5.GetResourceId(5780)
        Me.HeadingUnderline1.Size = New System.Drawing.Size(425, 21)
        Me.HeadingUnderline1.TabIndex = 0
        '
        'SpinBoxNC3
        '
        Me.SpinBoxNC3.Location = New System.Drawing.Point(239, 258)
        Me.SpinBoxNC3.Margin = New System.Windows.Forms.Padding(5)
        Me.SpinBoxNC3.Name = Charting.StringTable5.GetResourceId(11394)
        Me.SpinBoxNC3.Size = New System.Drawing.Size(56, 24)
        Me.SpinBoxNC3.TabIndex = 14
        Me.SpinBoxNC3.Tag = Charting.StringTable5.GetResourceId(11421)
        Me.SpinBoxNC3.Value = New Decimal(New Integer() {40, 0, 0, 0})
        '
        'PanelNC5
        '
        Me.PanelNC5.Controls.Add(Me.CheckShowBaseOnly)
        Me.PanelNC5.Controls.Add(Me.PanelNC6)
        Me.PanelNC5.Controls.Add(Me.CheckBoxNC3)
        Me.PanelNC5.Controls.Add(Me.PanelNC7)
        Me.PanelNC5.Controls.Add(Me.CheckBoxNC4)
        Me.PanelNC5.Controls.Add(Me.HeadingUnderline2)
        Me.PanelNC5.Location = New System.Drawing.Point(10, 141)
        Me.PanelNC5.Name = Charting.StringTable5.GetResourceId(244)
        Me.PanelNC5.Size = New System.Drawing.Size(425, 119)
        Me.PanelNC5.TabIndex = 1
        '
        'CheckShowBaseOnly
        '
        Me.CheckShowBaseOnly.AutoSize = True
        Me.CheckShowBaseOnly.Location = New System.Drawing.Point(205, 83)
        Me.CheckShowBaseOnly.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CheckShowBaseOnly.Name = Charting.StringTable5.GetResourceId(11426)
        Me.CheckShowBaseOnly.Size = New System.Drawing.Size(171, 20)
        Me.CheckShowBaseOnly.TabIndex = 5
        Me.CheckShowBaseOnly.Tag = Charting.StringTable5.GetResourceId(11463)
        Me.CheckShowBaseOnly.Text = Charting.StringTable5.GetResourceId(11468)
        Me.CheckShowBaseOnly.UseVisualStyleBackColor = True
        '
        'PanelNC6
        '
        Me.PanelNC6.Controls.Add(Me.SplitButton3)
        Me.PanelNC6.Controls.Add(Me.LabelNC7)
        Me.PanelNC6.Controls.Add(Me.SpinBoxNC6)
        Me.PanelNC6.Location = New System.Drawing.Point(82, 33)
        Me.PanelNC6.Name = Charting.StringTable5.GetResourceId(8806)
        Me.PanelNC6.Size = New System.Drawing.Size(229, 39)
        Me.PanelNC6.TabIndex = 2
        '
        'SplitButton3
        '
        Me.SplitButton3.ButtonCount = 36
        Me.SplitButton3.ButtonHeight = 30
        Me.SplitButton3.ButtonTextColor = System.Drawing.SystemColors.ControlText
        Me.SplitButton3.ButtonWidth = 30
        Me.SplitButton3.ColumnCount = 9
        Me.SplitButton3.CustomButtonShow = True
        Me.SplitButton3.CustomButtonText = Charting.StringTable5.GetResourceId(6510)
        Me.SplitButton3.Location = New System.Drawing.Point(0, 0)
        Me.SplitButton3.Margin = New System.Windows.Forms.Padding(5)
        Me.SplitButton3.Name = Charting.StringTable5.GetResourceId(9243)
        Me.SplitButton3.Padding = New System.Windows.Forms.Padding(4)
        Me.SplitButton3.popupHelper = Nothing
        Me.SplitButton3.Size = New System.Drawing.Size(56, 36)
        Me.SplitButton3.TabIndex = 0
        Me.SplitButton3.Tag = Charting.StringTable5.GetResourceId(8909)
        Me.SplitButton3.UseVisualStyleBackColor = True
        '
        'LabelNC7
        '
        Me.LabelNC7.AutoSize = True
        Me.LabelNC7.Location = New System.Drawing.Point(70, 9)
        Me.LabelNC7.Margin = New System.Windows.Forms.Padding(5)
        Me.LabelNC7.Name = Charting.StringTable5.GetResourceId(8912)
        Me.LabelNC7.Size = New System.Drawing.Size(91, 16)
        Me.LabelNC7.TabIndex = 1
        Me.LabelNC7.Text = Charting.StringTable5.GetResourceId(6185)
        '
        'SpinBoxNC6
        '
        Me.SpinBoxNC6.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.SpinBoxNC6.Location = New System.Drawing.Point(166, 7)
        Me.SpinBoxNC6.Margin = New System.Windows.Forms.Padding(5)
        Me.SpinBoxNC6.Name = Charting.StringTable5.GetResourceId(9283)
        Me.SpinBoxNC6.Size = New System.Drawing.Size(47, 24)
        Me.SpinBoxNC6.TabIndex = 2
        Me.SpinBoxNC6.Tag = Charting.StringTable5.GetResourceId(7909)
        '
        'CheckBoxNC3
        '
        Me.CheckBoxNC3.AutoSize = True
        Me.CheckBoxNC3.Location = New System.Drawing.Point(8, 42)
        Me.CheckBoxNC3.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CheckBoxNC3.Name = Charting.StringTable5.GetResourceId(9334)
        Me.CheckBoxNC3.Size = New System.Drawing.Size(46, 20)
        Me.CheckBoxNC3.TabIndex = 1
        Me.CheckBoxNC3.Tag = Charting.StringTable5.GetResourceId(9085)
        Me.CheckBoxNC3.Text = Charting.StringTable5.GetResourceId(8713)
        Me.CheckBoxNC3.UseVisualStyleBackColor = True
        '
        'PanelNC7
        '
        Me.PanelNC7.Controls.Add(Me.SplitButton4)
        Me.PanelNC7.Location = New System.Drawing.Point(83, 78)
        Me.PanelNC7.Name = Charting.StringTable5.GetResourceId(8481)
        Me.PanelNC7.Size = New System.Drawing.Size(101, 30)
        Me.PanelNC7.TabIndex = 4
        '
        'SplitButton4
        '
        Me.SplitButton4.ButtonCount = 60
        Me.SplitButton4.ButtonHeight = 0
        Me.SplitButton4.ButtonTextColor = System.Drawing.Color.DarkBlue
        Me.SplitButton4.ButtonWidth = 0
        Me.SplitButton4.ColumnCount = 10
        Me.SplitButton4.CustomButtonShow = True
        Me.SplitButton4.CustomButtonText = Charting.StringTable5.GetResourceId(6044)
        Me.SplitButton4.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(89, Byte), Integer))
        Me.SplitButton4.LabelBackgroundColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.SplitButton4.LabelForeColor = System.Drawing.Color.DarkBlue
        Me.SplitButton4.LabelLayoutString = Charting.StringTable5.GetResourceId(6081)
        Me.SplitButton4.LabelTextString = Charting.StringTable5.GetResourceId(6088)
        Me.SplitButton4.Location = New System.Drawing.Point(0, 0)
        Me.SplitButton4.Margin = New System.Windows.Forms.Padding(5)
        Me.SplitButton4.Name = Charting.StringTable5.GetResourceId(9382)
        Me.SplitButton4.Padding = New System.Windows.Forms.Padding(3, 2, 11, 2)
        Me.SplitButton4.popupHelper = Nothing
        Me.SplitButton4.SeparatorColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.SplitButton4.Size = New System.Drawing.Size(100, 28)
        Me.SplitButton4.TabIndex = 0
        Me.SplitButton4.Tag = Charting.StringTable5.GetResourceId(1955)
        Me.SplitButton4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.SplitButton4.UseVisualStyleBackColor = True
        '
        'CheckBoxNC4
        '
        Me.CheckBoxNC4.AutoSize = True
        Me.CheckBoxNC4.Location = New System.Drawing.Point(8, 83)
        Me.CheckBoxNC4.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CheckBoxNC4.Name = Charting.StringTable5.GetResourceId(9409)
        Me.CheckBoxNC4.Size = New System.Drawing.Size(67, 20)
        Me.CheckBoxNC4.TabIndex = 3
        Me.CheckBoxNC4.Tag = Charting.StringTable5.GetResourceId(9088)
        Me.CheckBoxNC4.Text = Charting.StringTable5.GetResourceId(6250)
        Me.CheckBoxNC4.UseVisualStyleBackColor = True
        '
        'HeadingUnderline2
        '
        Me.HeadingUnderline2.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeadingUnderline2.LabelText = Charting.StringTable5.GetResourceId(9440)
        Me.HeadingUnderline2.Location = New System.Drawing.Point(0, 0)
        Me.HeadingUnderline2.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.HeadingUnderline2.Name = Charting.StringTable5.GetResourceId(6261)
        Me.HeadingUnderline2.Size = New System.Drawing.Size(425, 21)
        Me.HeadingUnderline2.TabIndex = 0
        '
        'PanelNC11
        '
        Me.PanelNC11.Controls.Add(Me.LabelNC10)
        Me.PanelNC11.Controls.Add(Me.ComboBoxNC1)
        Me.PanelNC11.Controls.Add(Me.SpinBoxNC4)
        Me.PanelNC11.Controls.Add(Me.LabelNC9)
        Me.PanelNC11.Controls.Add(Me.LabelNC5)
        Me.PanelNC11.Controls.Add(Me.LabelNC8)
        Me.PanelNC11.Controls.Add(Me.SpinBoxNC7)
        Me.PanelNC11.Controls.Add(Me.SpinBoxNC5)
        Me.PanelNC11.Controls.Add(Me.LabelNC6)
        Me.PanelNC11.Controls.Add(Me.HeadingUnderline3)
        Me.PanelNC11.Location = New System.Drawing.Point(10, 10)
        Me.PanelNC11.Name = Charting.StringTable5.GetResourceId(8869)
        Me.PanelNC11.Size = New System.Drawing.Size(425, 131)
        Me.PanelNC11.TabIndex = 0
        '
        'LabelNC10
        '
        Me.LabelNC10.AutoSize = True
        Me.LabelNC10.Location = New System.Drawing.Point(243, 100)
        Me.LabelNC10.Margin = New System.Windows.Forms.Padding(5)
        Me.LabelNC10.Name = Charting.StringTable5.GetResourceId(7797)
        Me.LabelNC10.Size = New System.Drawing.Size(53, 16)
        Me.LabelNC10.TabIndex = 7
        Me.LabelNC10.Text = Charting.StringTable5.GetResourceId(9530)
        '
        'ComboBoxNC1
        '
        Me.ComboBoxNC1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxNC1.FormattingEnabled = True
        Me.ComboBoxNC1.Items.AddRange(New Object() {Charting.StringTable5.GetResourceId(9067), Charting.StringTable5.GetResourceId(9076), Charting.StringTable5.GetResourceId(9079), Charting.StringTable5.GetResourceId(9082), Charting.StringTable5.GetResourceId(1952), Charting.StringTable5.GetResourceId(9085), Charting.StringTable5.GetResourceId(8909), Charting.StringTable5.GetResourceId(7909), Charting.StringTable5.GetResourceId(9088), Charting.StringTable5.GetResourceId(1955), Charting.StringTable5.GetResourceId(9091), Charting.StringTable5.GetResourceId(1960), Charting.StringTable5.GetResourceId(1965), Charting.StringTable5.GetResourceId(8434), Charting.StringTable5.GetResourceId(9096), Charting.StringTable5.GetResourceId(1970), Charting.StringTable5.GetResourceId(9101), Charting.StringTable5.GetResourceId(1975)})
        Me.ComboBoxNC1.Location = New System.Drawing.Point(88, 31)
        Me.ComboBoxNC1.Margin = New System.Windows.Forms.Padding(5)
        Me.ComboBoxNC1.Name = Charting.StringTable5.GetResourceId(9545)
        Me.ComboBoxNC1.Size = New System.Drawing.Size(76, 24)
        Me.ComboBoxNC1.TabIndex = 2
        Me.ComboBoxNC1.Tag = Charting.StringTable5.GetResourceId(9076)
        '
        'SpinBoxNC4
        '
        Me.SpinBoxNC4.Location = New System.Drawing.Point(301, 98)
        Me.SpinBoxNC4.Margin = New System.Windows.Forms.Padding(5)
        Me.SpinBoxNC4.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.SpinBoxNC4.Name = Charting.StringTable5.GetResourceId(9614)
        Me.SpinBoxNC4.Size = New System.Drawing.Size(47, 24)
        Me.SpinBoxNC4.TabIndex = 8
        Me.SpinBoxNC4.Tag = Charting.StringTable5.GetResourceId(9082)
        Me.SpinBoxNC4.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'LabelNC9
        '
        Me.LabelNC9.AutoSize = True
        Me.LabelNC9.Location = New System.Drawing.Point(5, 34)
        Me.LabelNC9.Margin = New System.Windows.Forms.Padding(5)
        Me.LabelNC9.Name = Charting.StringTable5.GetResourceId(9580)
        Me.LabelNC9.Size = New System.Drawing.Size(57, 16)
        Me.LabelNC9.TabIndex = 1
        Me.LabelNC9.Text = Charting.StringTable5.GetResourceId(9595)
        '
        'LabelNC5
        '
        Me.LabelNC5.AutoSize = True
        Me.LabelNC5.Location = New System.Drawing.Point(135, 100)
        Me.LabelNC5.Margin = New System.Windows.Forms.Padding(5)
        Me.LabelNC5.Name = Charting.StringTable5.GetResourceId(9649)
        Me.LabelNC5.Size = New System.Drawing.Size(34, 16)
        Me.LabelNC5.TabIndex = 6
        Me.LabelNC5.Text = Charting.StringTable5.GetResourceId(9662)
        '
        'LabelNC8
        '
        Me.LabelNC8.AutoSize = True
        Me.LabelNC8.Location = New System.Drawing.Point(5, 67)
        Me.LabelNC8.Margin = New System.Windows.Forms.Padding(5)
        Me.LabelNC8.Name = Charting.StringTable5.GetResourceId(9780)
        Me.LabelNC8.Size = New System.Drawing.Size(74, 16)
        Me.LabelNC8.TabIndex = 3
        Me.LabelNC8.Text = Charting.StringTable5.GetResourceId(10647)
        '
        'SpinBoxNC7
        '
        Me.SpinBoxNC7.Location = New System.Drawing.Point(88, 65)
        Me.SpinBoxNC7.Margin = New System.Windows.Forms.Padding(5)
        Me.SpinBoxNC7.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.SpinBoxNC7.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.SpinBoxNC7.Name = Charting.StringTable5.GetResourceId(9818)
        Me.SpinBoxNC7.Size = New System.Drawing.Size(56, 24)
        Me.SpinBoxNC7.TabIndex = 4
        Me.SpinBoxNC7.Tag = Charting.StringTable5.GetResourceId(10672)
        Me.SpinBoxNC7.Value = New Decimal(New Integer() {70, 0, 0, 0})
        '
        'SpinBoxNC5
        '
        Me.SpinBoxNC5.Location = New System.Drawing.Point(175, 98)
        Me.SpinBoxNC5.Margin = New System.Windows.Forms.Padding(5)
        Me.SpinBoxNC5.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.SpinBoxNC5.Name = Charting.StringTable5.GetResourceId(9743)
        Me.SpinBoxNC5.Size = New System.Drawing.Size(47, 24)
        Me.SpinBoxNC5.TabIndex = 4
        Me.SpinBoxNC5.Tag = Charting.StringTable5.GetResourceId(9082)
        Me.SpinBoxNC5.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'LabelNC6
        '
        Me.LabelNC6.AutoSize = True
        Me.LabelNC6.Location = New System.Drawing.Point(5, 100)
        Me.LabelNC6.Margin = New System.Windows.Forms.Padding(5)
        Me.LabelNC6.Name = Charting.StringTable5.GetResourceId(6548)
        Me.LabelNC6.Size = New System.Drawing.Size(124, 16)
        Me.LabelNC6.TabIndex = 5
        Me.LabelNC6.Text = Charting.StringTable5.GetResourceId(9845)
        '
        'HeadingUnderline3
        '
        Me.HeadingUnderline3.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeadingUnderline3.LabelText = Charting.StringTable5.GetResourceId(9673)
        Me.HeadingUnderline3.Location = New System.Drawing.Point(0, 0)
        Me.HeadingUnderline3.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.HeadingUnderline3.Name = Charting.StringTable5.GetResourceId(9708)
        Me.HeadingUnderline3.Size = New System.Drawing.Size(425, 21)
        Me.HeadingUnderline3.TabIndex = 0
        '
        'PanelBlueBorder3
        '
        Me.PanelBlueBorder3.Controls.Add(Me.PanelNC17)
        Me.PanelBlueBorder3.Location = New System.Drawing.Point(0, 0)
        Me.PanelBlueBorder3.Name = Charting.StringTable5.GetResourceId(9886)
        Me.PanelBlueBorder3.Padding = New System.Windows.Forms.Padding(1)
        Me.PanelBlueBorder3.Size = New System.Drawing.Size(204, 573)
        Me.PanelBlueBorder3.TabIndex = 2
        '
        'PanelNC17
        '
        Me.PanelNC17.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(251, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.PanelNC17.Controls.Add(Me.RichTextBoxNotes)
        Me.PanelNC17.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelNC17.Location = New System.Drawing.Point(1, 1)
        Me.PanelNC17.Name = Charting.StringTable5.GetResourceId(9919)
        Me.PanelNC17.Padding = New System.Windows.Forms.Padding(5)
        Me.PanelNC17.Size = New System.Drawing.Size(202, 571)
        Me.PanelNC17.TabIndex = 2
        '
        'RichTextBoxNotes
        '
        Me.RichTextBoxNotes.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(251, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.RichTextBoxNotes.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RichTextBoxNotes.DetectUrls = False
        Me.RichTextBoxNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RichTextBoxNotes.Location = New System.Drawing.Point(5, 5)
        Me.RichTextBoxNotes.Name = Charting.StringTable5.GetResourceId(9938)
        Me.RichTextBoxNotes.ReadOnly = True
        Me.RichTextBoxNotes.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.RichTextBoxNotes.Size = New System.Drawing.Size(192, 561)
        Me.RichTextBoxNotes.TabIndex = 0
        Me.RichTextBoxNotes.TabStop = False
        Me.RichTextBoxNotes.Text = ""
        '
        'PanelNC8
        '
        Me.PanelNC8.Controls.Add(Me.ButtonNC1)
        Me.PanelNC8.Controls.Add(Me.ButtonNC2)
        Me.PanelNC8.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelNC8.Location = New System.Drawing.Point(5, 578)
        Me.PanelNC8.Name = Charting.StringTable5.GetResourceId(1496)
        Me.PanelNC8.Size = New System.Drawing.Size(668, 45)
        Me.PanelNC8.TabIndex = 1
        '
        'ButtonNC1
        '
        Me.ButtonNC1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonNC1.Location = New System.Drawing.Point(463, 5)
        Me.ButtonNC1.Margin = New System.Windows.Forms.Padding(5)
        Me.ButtonNC1.Name = Charting.StringTable5.GetResourceId(5591)
        Me.ButtonNC1.Size = New System.Drawing.Size(100, 35)
        Me.ButtonNC1.TabIndex = 0
        Me.ButtonNC1.Text = Charting.StringTable5.GetResourceId(2467)
        Me.ButtonNC1.UseVisualStyleBackColor = True
        '
        'ButtonNC2
        '
        Me.ButtonNC2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonNC2.Location = New System.Drawing.Point(568, 5)
        Me.ButtonNC2.Margin = New System.Windows.Forms.Padding(5)
        Me.ButtonNC2.Name = Charting.StringTable5.GetResourceId(5607)
        Me.ButtonNC2.Size = New System.Drawing.Size(100, 35)
        Me.ButtonNC2.TabIndex = 1
        Me.ButtonNC2.Text = Charting.StringTable5.GetResourceId(2439)
        Me.ButtonNC2.UseVisualStyleBackColor = True
        '
        'BorderDTraceFrm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(678, 623)
        Me.Controls.Add(Me.PanelFormBack)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = Charting.StringTable5.GetResourceId(11515)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = Charting.StringTable5.GetResourceId(11515)
        Me.PanelFormBack.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.PanelBlueBorder.ResumeLayout(False)
        Me.PanelNC1.ResumeLayout(False)
        Me.PanelNC2.ResumeLayout(False)
        Me.PanelNC4.ResumeLayout(False)
        Me.PanelNC4.PerformLayout()
        Me.PanelNC10.ResumeLayout(False)
        Me.PanelNC10.PerformLayout()
        Me.PanelNC9.ResumeLayout(False)
        CType(Me.SpinBoxNC1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelNC3.ResumeLayout(False)
        Me.PanelNC3.PerformLayout()
        CType(Me.SpinBoxNC2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpinBoxNC3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelNC5.ResumeLayout(False)
        Me.PanelNC5.PerformLayout()
        Me.PanelNC6.ResumeLayout(False)
        Me.PanelNC6.PerformLayout()
        CType(Me.SpinBoxNC6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelNC7.ResumeLayout(False)
        Me.PanelNC11.ResumeLayout(False)
        Me.PanelNC11.PerformLayout()
        CType(Me.SpinBoxNC4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpinBoxNC7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpinBoxNC5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelBlueBorder3.ResumeLayout(False)
        Me.PanelNC17.ResumeLayout(False)
        Me.PanelNC8.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
