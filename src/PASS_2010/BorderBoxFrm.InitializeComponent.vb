Option Explicit On

Imports Charting


Namespace PASS_2010
Partial Public NotInheritable Class BorderBoxFrm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.FormBackPanel = New Global.Controls.PanelFormBack
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.BlueBorderPanel = New Global.Controls.PanelBlueBorder
        Me.NcPanel1 = New Global.Controls.PanelNC
        Me.NcPanel2 = New Global.Controls.PanelNC
        Me.NcPanel10 = New Global.Controls.PanelNC
        Me.NcCheckBox6 = New Global.Controls.CheckBoxNC
        Me.NcPanel11 = New Global.Controls.PanelNC
        Me.NcSpinBox9 = New Global.Controls.SpinBoxNC
        Me.Label5 = New Global.Controls.LabelNC
        Me.BtnOutlierColorSev = New Global.Controls.SplitButton
        Me.SpinOutlierTransparencySev = New Global.Controls.SpinBoxNC
        Me.Label6 = New Global.Controls.LabelNC
        Me.HeadingUnderline2 = New Global.Controls.HeadingUnderline
        Me.NcPanel8 = New Global.Controls.PanelNC
        Me.NcSpinBox7 = New Global.Controls.SpinBoxNC
        Me.NcLabel7 = New Global.Controls.LabelNC
        Me.SplitButton5 = New Global.Controls.SplitButton
        Me.NcSpinBox8 = New Global.Controls.SpinBoxNC
        Me.NcLabel8 = New Global.Controls.LabelNC
        Me.NcCheckBox4 = New Global.Controls.CheckBoxNC
        Me.NcPanel4 = New Global.Controls.PanelNC
        Me.PanelNC16 = New Global.Controls.PanelNC
        Me.Label11 = New Global.Controls.LabelNC
        Me.PanelNC14 = New Global.Controls.PanelNC
        Me.NcLabel3 = New Global.Controls.LabelNC
        Me.NcLabel4 = New Global.Controls.LabelNC
        Me.NcSpinBox4 = New Global.Controls.SpinBoxNC
        Me.NcSpinBox3 = New Global.Controls.SpinBoxNC
        Me.NcCheckBox2 = New Global.Controls.CheckBoxNC
        Me.SpinMarginBetween = New Global.Controls.SpinBoxNC
        Me.NcPanel6 = New Global.Controls.PanelNC
        Me.CheckUseGroupFillFrame = New Global.Controls.CheckBoxNC
        Me.SplitButton2 = New Global.Controls.SplitButton
        Me.NcPanel9 = New Global.Controls.PanelNC
        Me.CheckUseGroupFillFence = New Global.Controls.CheckBoxNC
        Me.SplitButton4 = New Global.Controls.SplitButton
        Me.NcCheckBox1 = New Global.Controls.CheckBoxNC
        Me.NcCheckBox5 = New Global.Controls.CheckBoxNC
        Me.NcCheckBox3 = New Global.Controls.CheckBoxNC
        Me.NcPanel5 = New Global.Controls.PanelNC
        Me.CheckUseGroupFill = New Global.Controls.CheckBoxNC
        Me.PanelNC9 = New Global.Controls.PanelNC
        Me.SplitButton1 = New Global.Controls.SplitButton
        Me.NcLabel2 = New Global.Controls.LabelNC
        Me.NcSpinBox2 = New Global.Controls.SpinBoxNC
        Me.NcPanel7 = New Global.Controls.PanelNC
        Me.CheckUseGroupFillMedian = New Global.Controls.CheckBoxNC
        Me.SplitButton3 = New Global.Controls.SplitButton
        Me.PanelNC15 = New Global.Controls.PanelNC
        Me.DropDownGroupType = New Global.Controls.ComboBoxNC
        Me.Label8 = New Global.Controls.LabelNC
        Me.HeadingUnderline1 = New Global.Controls.HeadingUnderline
        Me.PanelNC11 = New Global.Controls.PanelNC
        Me.PanelNC12 = New Global.Controls.PanelNC
        Me.BtnPlotFill = New Global.Controls.SplitButton
        Me.Label13 = New Global.Controls.LabelNC
        Me.SpinPlotFillTransparency = New Global.Controls.SpinBoxNC
        Me.CheckPlotFill = New Global.Controls.CheckBoxNC
        Me.PanelNC13 = New Global.Controls.PanelNC
        Me.BtnPlotFrame = New Global.Controls.SplitButton
        Me.CheckPlotFrame = New Global.Controls.CheckBoxNC
        Me.HeadingUnderline4 = New Global.Controls.HeadingUnderline
        Me.PanelNC10 = New Global.Controls.PanelNC
        Me.Label14 = New Global.Controls.LabelNC
        Me.DropDownPosition = New Global.Controls.ComboBoxNC
        Me.Label12 = New Global.Controls.LabelNC
        Me.NcSpinBox6 = New Global.Controls.SpinBoxNC
        Me.NcLabel6 = New Global.Controls.LabelNC
        Me.HeadingUnderline3 = New Global.Controls.HeadingUnderline
        Me.NcSpinBox5 = New Global.Controls.SpinBoxNC
        Me.NcLabel1 = New Global.Controls.LabelNC
        Me.NcSpinBox1 = New Global.Controls.SpinBoxNC
        Me.NcLabel5 = New Global.Controls.LabelNC
        Me.PanelBlueBorder3 = New Global.Controls.PanelBlueBorder
        Me.PanelNC17 = New Global.Controls.PanelNC
        Me.RichTextBoxNotes = New System.Windows.Forms.RichTextBox
        Me.NcPanel3 = New Global.Controls.PanelNC
        Me.NcButton1 = New Global.Controls.ButtonNC
        Me.NcButton2 = New Global.Controls.ButtonNC
        Me.FormBackPanel.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.BlueBorderPanel.SuspendLayout()
        Me.NcPanel1.SuspendLayout()
        Me.NcPanel2.SuspendLayout()
        Me.NcPanel10.SuspendLayout()
        Me.NcPanel11.SuspendLayout()
        CType(Me.NcSpinBox9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpinOutlierTransparencySev, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NcPanel8.SuspendLayout()
        CType(Me.NcSpinBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NcSpinBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NcPanel4.SuspendLayout()
        Me.PanelNC16.SuspendLayout()
        Me.PanelNC14.SuspendLayout()
        CType(Me.NcSpinBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NcSpinBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpinMarginBetween, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NcPanel6.SuspendLayout()
        Me.NcPanel9.SuspendLayout()
        Me.NcPanel5.SuspendLayout()
        Me.PanelNC9.SuspendLayout()
        CType(Me.NcSpinBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NcPanel7.SuspendLayout()
        Me.PanelNC15.SuspendLayout()
        Me.PanelNC11.SuspendLayout()
        Me.PanelNC12.SuspendLayout()
        CType(Me.SpinPlotFillTransparency, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelNC13.SuspendLayout()
        Me.PanelNC10.SuspendLayout()
        CType(Me.NcSpinBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NcSpinBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NcSpinBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelBlueBorder3.SuspendLayout()
        Me.PanelNC17.SuspendLayout()
        Me.NcPanel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'FormBackPanel
        '
        Me.FormBackPanel.Controls.Add(Me.SplitContainer1)
        Me.FormBackPanel.Controls.Add(Me.NcPanel3)
        Me.FormBackPanel.Location = New System.Drawing.Point(0, 0)
        Me.FormBackPanel.Name = StringTable5.GetResourceId(182)
        Me.FormBackPanel.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.FormBackPanel.Size = New System.Drawing.Size(681, 721)
        Me.FormBackPanel.TabIndex = 0
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(5, 5)
        Me.SplitContainer1.Name = StringTable5.GetResourceId(7674)
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.AutoScroll = True
        Me.SplitContainer1.Panel1.Controls.Add(Me.BlueBorderPanel)
        Me.SplitContainer1.Panel1MinSize = 0
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.PanelBlueBorder3)
        Me.SplitContainer1.Panel2MinSize = 0
        Me.SplitContainer1.Size = New System.Drawing.Size(671, 671)
        Me.SplitContainer1.SplitterDistance = 460
        Me.SplitContainer1.SplitterWidth = 5
        Me.SplitContainer1.TabIndex = 0
        Me.SplitContainer1.TabStop = False
        '
        'BlueBorderPanel
        '
        Me.BlueBorderPanel.Controls.Add(Me.NcPanel1)
        Me.BlueBorderPanel.Location = New System.Drawing.Point(0, 0)
        Me.BlueBorderPanel.Name = StringTable5.GetResourceId(211)
        Me.BlueBorderPanel.Padding = New System.Windows.Forms.Padding(1)
        Me.BlueBorderPanel.Size = New System.Drawing.Size(460, 671)
        Me.BlueBorderPanel.TabIndex = 2
        '
        'NcPanel1
        '
        Me.NcPanel1.AutoScroll = True
        Me.NcPanel1.BackColor = System.Drawing.Color.White
        Me.NcPanel1.Controls.Add(Me.NcPanel2)
        Me.NcPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NcPanel1.Location = New System.Drawing.Point(1, 1)
        Me.NcPanel1.Name = StringTable5.GetResourceId(2585)
        Me.NcPanel1.Size = New System.Drawing.Size(458, 669)
        Me.NcPanel1.TabIndex = 1
        '
        'NcPanel2
        '
        Me.NcPanel2.AutoScroll = True
        Me.NcPanel2.Controls.Add(Me.NcPanel10)
        Me.NcPanel2.Controls.Add(Me.NcPanel4)
        Me.NcPanel2.Controls.Add(Me.PanelNC11)
        Me.NcPanel2.Controls.Add(Me.PanelNC10)
        Me.NcPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NcPanel2.Location = New System.Drawing.Point(0, 0)
        Me.NcPanel2.Name = StringTable5.GetResourceId(2602)
        Me.NcPanel2.Padding = New System.Windows.Forms.Padding(15, 20, 15, 0)
        Me.NcPanel2.Size = New System.Drawing.Size(458, 669)
        Me.NcPanel2.TabIndex = 0
        '
        'NcPanel10
        '
        Me.NcPanel10.Controls.Add(Me.NcCheckBox6)
        Me.NcPanel10.Controls.Add(Me.NcPanel11)
        Me.NcPanel10.Controls.Add(Me.HeadingUnderline2)
        Me.NcPanel10.Controls.Add(Me.NcPanel8)
        Me.NcPanel10.Controls.Add(Me.NcCheckBox4)
        Me.NcPanel10.Location = New System.Drawing.Point(10, 535)
        Me.NcPanel10.Name = StringTable5.GetResourceId(5691)
        Me.NcPanel10.Size = New System.Drawing.Size(426, 116)
        Me.NcPanel10.TabIndex = 4
        '
        'NcCheckBox6
        '
        Me.NcCheckBox6.AutoSize = True
        Me.NcCheckBox6.Location = New System.Drawing.Point(8, 82)
        Me.NcCheckBox6.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.NcCheckBox6.Name = StringTable5.GetResourceId(7705)
        Me.NcCheckBox6.Size = New System.Drawing.Size(70, 20)
        Me.NcCheckBox6.TabIndex = 3
        Me.NcCheckBox6.Tag = StringTable5.GetResourceId(7740)
        Me.NcCheckBox6.Text = StringTable5.GetResourceId(7745)
        Me.NcCheckBox6.UseVisualStyleBackColor = True
        '
        'NcPanel11
        '
        Me.NcPanel11.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.NcPanel11.Controls.Add(Me.NcSpinBox9)
        Me.NcPanel11.Controls.Add(Me.Label5)
        Me.NcPanel11.Controls.Add(Me.BtnOutlierColorSev)
        Me.NcPanel11.Controls.Add(Me.SpinOutlierTransparencySev)
        Me.NcPanel11.Controls.Add(Me.Label6)
        Me.NcPanel11.Location = New System.Drawing.Point(88, 72)
        Me.NcPanel11.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.NcPanel11.Name = StringTable5.GetResourceId(6450)
        Me.NcPanel11.Size = New System.Drawing.Size(330, 40)
        Me.NcPanel11.TabIndex = 4
        '
        'NcSpinBox9
        '
        Me.NcSpinBox9.Location = New System.Drawing.Point(276, 9)
        Me.NcSpinBox9.Margin = New System.Windows.Forms.Padding(5)
        Me.NcSpinBox9.Maximum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.NcSpinBox9.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NcSpinBox9.Name = StringTable5.GetResourceId(7758)
        Me.NcSpinBox9.Size = New System.Drawing.Size(39, 24)
        Me.NcSpinBox9.TabIndex = 5
        Me.NcSpinBox9.Tag = StringTable5.GetResourceId(1965)
        Me.NcSpinBox9.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(73, 11)
        Me.Label5.Margin = New System.Windows.Forms.Padding(5)
        Me.Label5.Name = StringTable5.GetResourceId(7797)
        Me.Label5.Size = New System.Drawing.Size(91, 16)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = StringTable5.GetResourceId(6185)
        '
        'BtnOutlierColorSev
        '
        Me.BtnOutlierColorSev.ButtonCount = 36
        Me.BtnOutlierColorSev.ButtonHeight = 30
        Me.BtnOutlierColorSev.ButtonTextColor = System.Drawing.Color.Red
        Me.BtnOutlierColorSev.ButtonTextFont = New System.Drawing.Font(StringTable5.GetResourceId(261), 9.0!, System.Drawing.FontStyle.Bold)
        Me.BtnOutlierColorSev.ButtonWidth = 30
        Me.BtnOutlierColorSev.ColumnCount = 9
        Me.BtnOutlierColorSev.CustomButtonHeight = 30
        Me.BtnOutlierColorSev.CustomButtonShow = True
        Me.BtnOutlierColorSev.Location = New System.Drawing.Point(2, 1)
        Me.BtnOutlierColorSev.Margin = New System.Windows.Forms.Padding(5)
        Me.BtnOutlierColorSev.Name = StringTable5.GetResourceId(7810)
        Me.BtnOutlierColorSev.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnOutlierColorSev.popupHelper = Nothing
        Me.BtnOutlierColorSev.SeparatorColor = System.Drawing.Color.Black
        Me.BtnOutlierColorSev.SeparatorHeight = 2
        Me.BtnOutlierColorSev.Size = New System.Drawing.Size(56, 36)
        Me.BtnOutlierColorSev.TabIndex = 1
        Me.BtnOutlierColorSev.Tag = StringTable5.GetResourceId(7849)
        Me.BtnOutlierColorSev.UseVisualStyleBackColor = True
        '
        'SpinOutlierTransparencySev
        '
        Me.SpinOutlierTransparencySev.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SpinOutlierTransparencySev.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.SpinOutlierTransparencySev.Location = New System.Drawing.Point(170, 9)
        Me.SpinOutlierTransparencySev.Margin = New System.Windows.Forms.Padding(5)
        Me.SpinOutlierTransparencySev.Name = StringTable5.GetResourceId(7854)
        Me.SpinOutlierTransparencySev.Size = New System.Drawing.Size(47, 24)
        Me.SpinOutlierTransparencySev.TabIndex = 3
        Me.SpinOutlierTransparencySev.Tag = StringTable5.GetResourceId(7909)
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(232, 11)
        Me.Label6.Margin = New System.Windows.Forms.Padding(5)
        Me.Label6.Name = StringTable5.GetResourceId(6212)
        Me.Label6.Size = New System.Drawing.Size(37, 16)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = StringTable5.GetResourceId(7912)
        '
        'HeadingUnderline2
        '
        Me.HeadingUnderline2.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeadingUnderline2.LabelText = StringTable5.GetResourceId(7923)
        Me.HeadingUnderline2.Location = New System.Drawing.Point(0, 0)
        Me.HeadingUnderline2.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.HeadingUnderline2.Name = StringTable5.GetResourceId(5780)
        Me.HeadingUnderline2.Size = New System.Drawing.Size(426, 21)
        Me.HeadingUnderline2.TabIndex = 0
        '
        'NcPanel8
        '
        Me.NcPanel8.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.NcPanel8.Controls.Add(Me.NcSpinBox7)
        Me.NcPanel8.Controls.Add(Me.NcLabel7)
        Me.NcPanel8.Controls.Add(Me.SplitButton5)
        Me.NcPanel8.Controls.Add(Me.NcSpinBox8)
        Me.NcPanel8.Controls.Add(Me.NcLabel8)
        Me.NcPanel8.Location = New System.Drawing.Point(88, 28)
        Me.NcPanel8.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.NcPanel8.Name = StringTable5.GetResourceId(7940)
        Me.NcPanel8.Size = New System.Drawing.Size(330, 40)
        Me.NcPanel8.TabIndex = 2
        '
        'NcSpinBox7
        '
        Me.NcSpinBox7.Location = New System.Drawing.Point(276, 9)
        Me.NcSpinBox7.Margin = New System.Windows.Forms.Padding(5)
        Me.NcSpinBox7.Maximum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.NcSpinBox7.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NcSpinBox7.Name = StringTable5.GetResourceId(7959)
        Me.NcSpinBox7.Size = New System.Drawing.Size(39, 24)
        Me.NcSpinBox7.TabIndex = 5
        Me.NcSpinBox7.Tag = StringTable5.GetResourceId(1965)
        Me.NcSpinBox7.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'NcLabel7
        '
        Me.NcLabel7.AutoSize = True
        Me.NcLabel7.Location = New System.Drawing.Point(71, 11)
        Me.NcLabel7.Margin = New System.Windows.Forms.Padding(5)
        Me.NcLabel7.Name = StringTable5.GetResourceId(7992)
        Me.NcLabel7.Size = New System.Drawing.Size(91, 16)
        Me.NcLabel7.TabIndex = 2
        Me.NcLabel7.Text = StringTable5.GetResourceId(6185)
        '
        'SplitButton5
        '
        Me.SplitButton5.ButtonCount = 36
        Me.SplitButton5.ButtonHeight = 30
        Me.SplitButton5.ButtonTextColor = System.Drawing.Color.Red
        Me.SplitButton5.ButtonTextFont = New System.Drawing.Font(StringTable5.GetResourceId(261), 9.0!, System.Drawing.FontStyle.Bold)
        Me.SplitButton5.ButtonWidth = 30
        Me.SplitButton5.ColumnCount = 9
        Me.SplitButton5.CustomButtonHeight = 30
        Me.SplitButton5.CustomButtonShow = True
        Me.SplitButton5.Location = New System.Drawing.Point(2, 1)
        Me.SplitButton5.Margin = New System.Windows.Forms.Padding(5)
        Me.SplitButton5.Name = StringTable5.GetResourceId(8009)
        Me.SplitButton5.Padding = New System.Windows.Forms.Padding(4)
        Me.SplitButton5.popupHelper = Nothing
        Me.SplitButton5.SeparatorColor = System.Drawing.Color.Black
        Me.SplitButton5.SeparatorHeight = 2
        Me.SplitButton5.Size = New System.Drawing.Size(56, 36)
        Me.SplitButton5.TabIndex = 1
        Me.SplitButton5.Tag = StringTable5.GetResourceId(7849)
        Me.SplitButton5.UseVisualStyleBackColor = True
        '
        'NcSpinBox8
        '
        Me.NcSpinBox8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.NcSpinBox8.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.NcSpinBox8.Location = New System.Drawing.Point(170, 9)
        Me.NcSpinBox8.Margin = New System.Windows.Forms.Padding(5)
        Me.NcSpinBox8.Name = StringTable5.GetResourceId(8042)
        Me.NcSpinBox8.Size = New System.Drawing.Size(47, 24)
        Me.NcSpinBox8.TabIndex = 3
        Me.NcSpinBox8.Tag = StringTable5.GetResourceId(7909)
        '
        'NcLabel8
        '
        Me.NcLabel8.AutoSize = True
        Me.NcLabel8.Location = New System.Drawing.Point(232, 11)
        Me.NcLabel8.Margin = New System.Windows.Forms.Padding(5)
        Me.NcLabel8.Name = StringTable5.GetResourceId(8091)
        Me.NcLabel8.Size = New System.Drawing.Size(37, 16)
        Me.NcLabel8.TabIndex = 4
        Me.NcLabel8.Text = StringTable5.GetResourceId(7912)
        '
        'NcCheckBox4
        '
        Me.NcCheckBox4.AutoSize = True
        Me.NcCheckBox4.Location = New System.Drawing.Point(8, 38)
        Me.NcCheckBox4.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.NcCheckBox4.Name = StringTable5.GetResourceId(8108)
        Me.NcCheckBox4.Size = New System.Drawing.Size(53, 20)
        Me.NcCheckBox4.TabIndex = 1
        Me.NcCheckBox4.Tag = StringTable5.GetResourceId(8137)
        Me.NcCheckBox4.Text = StringTable5.GetResourceId(8142)
        Me.NcCheckBox4.UseVisualStyleBackColor = True
        '
        'NcPanel4
        '
        Me.NcPanel4.Controls.Add(Me.PanelNC16)
        Me.NcPanel4.Controls.Add(Me.PanelNC15)
        Me.NcPanel4.Controls.Add(Me.HeadingUnderline1)
        Me.NcPanel4.Location = New System.Drawing.Point(10, 252)
        Me.NcPanel4.Name = StringTable5.GetResourceId(244)
        Me.NcPanel4.Size = New System.Drawing.Size(426, 281)
        Me.NcPanel4.TabIndex = 3
        '
        'PanelNC16
        '
        Me.PanelNC16.Controls.Add(Me.Label11)
        Me.PanelNC16.Controls.Add(Me.PanelNC14)
        Me.PanelNC16.Controls.Add(Me.NcCheckBox2)
        Me.PanelNC16.Controls.Add(Me.SpinMarginBetween)
        Me.PanelNC16.Controls.Add(Me.NcPanel6)
        Me.PanelNC16.Controls.Add(Me.NcPanel9)
        Me.PanelNC16.Controls.Add(Me.NcCheckBox1)
        Me.PanelNC16.Controls.Add(Me.NcCheckBox5)
        Me.PanelNC16.Controls.Add(Me.NcCheckBox3)
        Me.PanelNC16.Controls.Add(Me.NcPanel5)
        Me.PanelNC16.Controls.Add(Me.NcPanel7)
        Me.PanelNC16.Location = New System.Drawing.Point(0, 61)
        Me.PanelNC16.Name = StringTable5.GetResourceId(8151)
        Me.PanelNC16.Size = New System.Drawing.Size(426, 220)
        Me.PanelNC16.TabIndex = 1
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(5, 5)
        Me.Label11.Margin = New System.Windows.Forms.Padding(5)
        Me.Label11.Name = StringTable5.GetResourceId(8170)
        Me.Label11.Size = New System.Drawing.Size(138, 16)
        Me.Label11.TabIndex = 3
        Me.Label11.Text = StringTable5.GetResourceId(8185)
        '
        'PanelNC14
        '
        Me.PanelNC14.Controls.Add(Me.NcLabel3)
        Me.PanelNC14.Controls.Add(Me.NcLabel4)
        Me.PanelNC14.Controls.Add(Me.NcSpinBox4)
        Me.PanelNC14.Controls.Add(Me.NcSpinBox3)
        Me.PanelNC14.Location = New System.Drawing.Point(26, 186)
        Me.PanelNC14.Name = StringTable5.GetResourceId(8226)
        Me.PanelNC14.Size = New System.Drawing.Size(395, 30)
        Me.PanelNC14.TabIndex = 13
        '
        'NcLabel3
        '
        Me.NcLabel3.AutoSize = True
        Me.NcLabel3.Location = New System.Drawing.Point(2, 6)
        Me.NcLabel3.Margin = New System.Windows.Forms.Padding(5)
        Me.NcLabel3.Name = StringTable5.GetResourceId(6696)
        Me.NcLabel3.Size = New System.Drawing.Size(181, 16)
        Me.NcLabel3.TabIndex = 1
        Me.NcLabel3.Text = StringTable5.GetResourceId(8245)
        '
        'NcLabel4
        '
        Me.NcLabel4.AutoSize = True
        Me.NcLabel4.Location = New System.Drawing.Point(250, 6)
        Me.NcLabel4.Margin = New System.Windows.Forms.Padding(5)
        Me.NcLabel4.Name = StringTable5.GetResourceId(6561)
        Me.NcLabel4.Size = New System.Drawing.Size(83, 16)
        Me.NcLabel4.TabIndex = 3
        Me.NcLabel4.Text = StringTable5.GetResourceId(8308)
        '
        'NcSpinBox4
        '
        Me.NcSpinBox4.DecimalPlaces = 1
        Me.NcSpinBox4.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.NcSpinBox4.Location = New System.Drawing.Point(338, 4)
        Me.NcSpinBox4.Margin = New System.Windows.Forms.Padding(5)
        Me.NcSpinBox4.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.NcSpinBox4.Minimum = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.NcSpinBox4.Name = StringTable5.GetResourceId(8333)
        Me.NcSpinBox4.Size = New System.Drawing.Size(56, 24)
        Me.NcSpinBox4.TabIndex = 4
        Me.NcSpinBox4.Tag = StringTable5.GetResourceId(8364)
        Me.NcSpinBox4.Value = New Decimal(New Integer() {15, 0, 0, 65536})
        '
        'NcSpinBox3
        '
        Me.NcSpinBox3.DecimalPlaces = 1
        Me.NcSpinBox3.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.NcSpinBox3.Location = New System.Drawing.Point(186, 4)
        Me.NcSpinBox3.Margin = New System.Windows.Forms.Padding(5)
        Me.NcSpinBox3.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.NcSpinBox3.Minimum = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.NcSpinBox3.Name = StringTable5.GetResourceId(8369)
        Me.NcSpinBox3.Size = New System.Drawing.Size(56, 24)
        Me.NcSpinBox3.TabIndex = 2
        Me.NcSpinBox3.Tag = StringTable5.GetResourceId(8400)
        Me.NcSpinBox3.Value = New Decimal(New Integer() {15, 0, 0, 65536})
        '
        'NcCheckBox2
        '
        Me.NcCheckBox2.AutoSize = True
        Me.NcCheckBox2.Location = New System.Drawing.Point(8, 86)
        Me.NcCheckBox2.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.NcCheckBox2.Name = StringTable5.GetResourceId(8405)
        Me.NcCheckBox2.Size = New System.Drawing.Size(67, 20)
        Me.NcCheckBox2.TabIndex = 7
        Me.NcCheckBox2.Tag = StringTable5.GetResourceId(8434)
        Me.NcCheckBox2.Text = StringTable5.GetResourceId(6250)
        Me.NcCheckBox2.UseVisualStyleBackColor = True
        '
        'SpinMarginBetween
        '
        Me.SpinMarginBetween.Location = New System.Drawing.Point(151, 3)
        Me.SpinMarginBetween.Margin = New System.Windows.Forms.Padding(5)
        Me.SpinMarginBetween.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.SpinMarginBetween.Name = StringTable5.GetResourceId(8439)
        Me.SpinMarginBetween.Size = New System.Drawing.Size(46, 24)
        Me.SpinMarginBetween.TabIndex = 4
        Me.SpinMarginBetween.Tag = StringTable5.GetResourceId(8476)
        Me.SpinMarginBetween.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'NcPanel6
        '
        Me.NcPanel6.Controls.Add(Me.CheckUseGroupFillFrame)
        Me.NcPanel6.Controls.Add(Me.SplitButton2)
        Me.NcPanel6.Location = New System.Drawing.Point(85, 81)
        Me.NcPanel6.Name = StringTable5.GetResourceId(8481)
        Me.NcPanel6.Size = New System.Drawing.Size(239, 31)
        Me.NcPanel6.TabIndex = 8
        '
        'CheckUseGroupFillFrame
        '
        Me.CheckUseGroupFillFrame.AutoSize = True
        Me.CheckUseGroupFillFrame.Location = New System.Drawing.Point(120, 5)
        Me.CheckUseGroupFillFrame.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CheckUseGroupFillFrame.Name = StringTable5.GetResourceId(8502)
        Me.CheckUseGroupFillFrame.Size = New System.Drawing.Size(109, 20)
        Me.CheckUseGroupFillFrame.TabIndex = 2
        Me.CheckUseGroupFillFrame.Tag = StringTable5.GetResourceId(8549)
        Me.CheckUseGroupFillFrame.Text = StringTable5.GetResourceId(8554)
        Me.CheckUseGroupFillFrame.UseVisualStyleBackColor = True
        '
        'SplitButton2
        '
        Me.SplitButton2.ButtonCount = 60
        Me.SplitButton2.ButtonHeight = 0
        Me.SplitButton2.ButtonTextColor = System.Drawing.Color.DarkBlue
        Me.SplitButton2.ButtonWidth = 0
        Me.SplitButton2.ColumnCount = 10
        Me.SplitButton2.CustomButtonShow = True
        Me.SplitButton2.CustomButtonText = StringTable5.GetResourceId(6044)
        Me.SplitButton2.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(89, Byte), Integer))
        Me.SplitButton2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.SplitButton2.LabelBackgroundColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.SplitButton2.LabelForeColor = System.Drawing.Color.DarkBlue
        Me.SplitButton2.LabelLayoutString = StringTable5.GetResourceId(6081)
        Me.SplitButton2.LabelTextString = StringTable5.GetResourceId(6088)
        Me.SplitButton2.Location = New System.Drawing.Point(0, 0)
        Me.SplitButton2.Margin = New System.Windows.Forms.Padding(5)
        Me.SplitButton2.Name = StringTable5.GetResourceId(8583)
        Me.SplitButton2.Padding = New System.Windows.Forms.Padding(3, 2, 11, 2)
        Me.SplitButton2.popupHelper = Nothing
        Me.SplitButton2.SeparatorColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.SplitButton2.Size = New System.Drawing.Size(100, 28)
        Me.SplitButton2.TabIndex = 1
        Me.SplitButton2.Tag = StringTable5.GetResourceId(8608)
        Me.SplitButton2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.SplitButton2.UseVisualStyleBackColor = True
        '
        'NcPanel9
        '
        Me.NcPanel9.Controls.Add(Me.CheckUseGroupFillFence)
        Me.NcPanel9.Controls.Add(Me.SplitButton4)
        Me.NcPanel9.Location = New System.Drawing.Point(85, 151)
        Me.NcPanel9.Name = StringTable5.GetResourceId(5980)
        Me.NcPanel9.Size = New System.Drawing.Size(239, 30)
        Me.NcPanel9.TabIndex = 12
        '
        'CheckUseGroupFillFence
        '
        Me.CheckUseGroupFillFence.AutoSize = True
        Me.CheckUseGroupFillFence.Location = New System.Drawing.Point(120, 5)
        Me.CheckUseGroupFillFence.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CheckUseGroupFillFence.Name = StringTable5.GetResourceId(8615)
        Me.CheckUseGroupFillFence.Size = New System.Drawing.Size(109, 20)
        Me.CheckUseGroupFillFence.TabIndex = 2
        Me.CheckUseGroupFillFence.Tag = StringTable5.GetResourceId(8549)
        Me.CheckUseGroupFillFence.Text = StringTable5.GetResourceId(8554)
        Me.CheckUseGroupFillFence.UseVisualStyleBackColor = True
        '
        'SplitButton4
        '
        Me.SplitButton4.ButtonCount = 60
        Me.SplitButton4.ButtonHeight = 0
        Me.SplitButton4.ButtonTextColor = System.Drawing.Color.DarkBlue
        Me.SplitButton4.ButtonWidth = 0
        Me.SplitButton4.ColumnCount = 10
        Me.SplitButton4.CustomButtonShow = True
        Me.SplitButton4.CustomButtonText = StringTable5.GetResourceId(6044)
        Me.SplitButton4.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(89, Byte), Integer))
        Me.SplitButton4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.SplitButton4.LabelBackgroundColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.SplitButton4.LabelForeColor = System.Drawing.Color.DarkBlue
        Me.SplitButton4.LabelLayoutString = StringTable5.GetResourceId(6081)
        Me.SplitButton4.LabelTextString = StringTable5.GetResourceId(6088)
        Me.SplitButton4.Location = New System.Drawing.Point(0, 0)
        Me.SplitButton4.Margin = New System.Windows.Forms.Padding(5)
        Me.SplitButton4.Name = StringTable5.GetResourceId(8662)
        Me.SplitButton4.Padding = New System.Windows.Forms.Padding(3, 2, 11, 2)
        Me.SplitButton4.popupHelper = Nothing
        Me.SplitButton4.SeparatorColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.SplitButton4.Size = New System.Drawing.Size(100, 28)
        Me.SplitButton4.TabIndex = 1
        Me.SplitButton4.Tag = StringTable5.GetResourceId(8608)
        Me.SplitButton4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.SplitButton4.UseVisualStyleBackColor = True
        '
        'NcCheckBox1
        '
        Me.NcCheckBox1.AutoSize = True
        Me.NcCheckBox1.Location = New System.Drawing.Point(8, 41)
        Me.NcCheckBox1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.NcCheckBox1.Name = StringTable5.GetResourceId(8681)
        Me.NcCheckBox1.Size = New System.Drawing.Size(46, 20)
        Me.NcCheckBox1.TabIndex = 5
        Me.NcCheckBox1.Tag = StringTable5.GetResourceId(8708)
        Me.NcCheckBox1.Text = StringTable5.GetResourceId(8713)
        Me.NcCheckBox1.UseVisualStyleBackColor = True
        '
        'NcCheckBox5
        '
        Me.NcCheckBox5.AutoSize = True
        Me.NcCheckBox5.Location = New System.Drawing.Point(8, 156)
        Me.NcCheckBox5.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.NcCheckBox5.Name = StringTable5.GetResourceId(8722)
        Me.NcCheckBox5.Size = New System.Drawing.Size(70, 20)
        Me.NcCheckBox5.TabIndex = 11
        Me.NcCheckBox5.Tag = StringTable5.GetResourceId(8745)
        Me.NcCheckBox5.Text = StringTable5.GetResourceId(8750)
        Me.NcCheckBox5.UseVisualStyleBackColor = True
        '
        'NcCheckBox3
        '
        Me.NcCheckBox3.AutoSize = True
        Me.NcCheckBox3.Location = New System.Drawing.Point(8, 121)
        Me.NcCheckBox3.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.NcCheckBox3.Name = StringTable5.GetResourceId(8763)
        Me.NcCheckBox3.Size = New System.Drawing.Size(71, 20)
        Me.NcCheckBox3.TabIndex = 9
        Me.NcCheckBox3.Tag = StringTable5.GetResourceId(8788)
        Me.NcCheckBox3.Text = StringTable5.GetResourceId(8793)
        Me.NcCheckBox3.UseVisualStyleBackColor = True
        '
        'NcPanel5
        '
        Me.NcPanel5.Controls.Add(Me.CheckUseGroupFill)
        Me.NcPanel5.Controls.Add(Me.PanelNC9)
        Me.NcPanel5.Controls.Add(Me.NcLabel2)
        Me.NcPanel5.Controls.Add(Me.NcSpinBox2)
        Me.NcPanel5.Location = New System.Drawing.Point(82, 31)
        Me.NcPanel5.Name = StringTable5.GetResourceId(8806)
        Me.NcPanel5.Size = New System.Drawing.Size(334, 46)
        Me.NcPanel5.TabIndex = 6
        '
        'CheckUseGroupFill
        '
        Me.CheckUseGroupFill.AutoSize = True
        Me.CheckUseGroupFill.Location = New System.Drawing.Point(5, 10)
        Me.CheckUseGroupFill.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CheckUseGroupFill.Name = StringTable5.GetResourceId(8827)
        Me.CheckUseGroupFill.Size = New System.Drawing.Size(109, 20)
        Me.CheckUseGroupFill.TabIndex = 1
        Me.CheckUseGroupFill.Tag = StringTable5.GetResourceId(8864)
        Me.CheckUseGroupFill.Text = StringTable5.GetResourceId(8554)
        Me.CheckUseGroupFill.UseVisualStyleBackColor = True
        '
        'PanelNC9
        '
        Me.PanelNC9.Controls.Add(Me.SplitButton1)
        Me.PanelNC9.Location = New System.Drawing.Point(120, 3)
        Me.PanelNC9.Name = StringTable5.GetResourceId(8869)
        Me.PanelNC9.Size = New System.Drawing.Size(58, 38)
        Me.PanelNC9.TabIndex = 2
        '
        'SplitButton1
        '
        Me.SplitButton1.ButtonCount = 36
        Me.SplitButton1.ButtonHeight = 30
        Me.SplitButton1.ButtonTextColor = System.Drawing.SystemColors.ControlText
        Me.SplitButton1.ButtonWidth = 30
        Me.SplitButton1.ColumnCount = 9
        Me.SplitButton1.CustomButtonShow = True
        Me.SplitButton1.CustomButtonText = StringTable5.GetResourceId(6510)
        Me.SplitButton1.Location = New System.Drawing.Point(0, 0)
        Me.SplitButton1.Margin = New System.Windows.Forms.Padding(5)
        Me.SplitButton1.Name = StringTable5.GetResourceId(8886)
        Me.SplitButton1.Padding = New System.Windows.Forms.Padding(4)
        Me.SplitButton1.popupHelper = Nothing
        Me.SplitButton1.Size = New System.Drawing.Size(56, 36)
        Me.SplitButton1.TabIndex = 3
        Me.SplitButton1.Tag = StringTable5.GetResourceId(8909)
        Me.SplitButton1.UseVisualStyleBackColor = True
        '
        'NcLabel2
        '
        Me.NcLabel2.AutoSize = True
        Me.NcLabel2.Location = New System.Drawing.Point(188, 11)
        Me.NcLabel2.Margin = New System.Windows.Forms.Padding(5)
        Me.NcLabel2.Name = StringTable5.GetResourceId(8912)
        Me.NcLabel2.Size = New System.Drawing.Size(91, 16)
        Me.NcLabel2.TabIndex = 4
        Me.NcLabel2.Text = StringTable5.GetResourceId(6185)
        '
        'NcSpinBox2
        '
        Me.NcSpinBox2.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.NcSpinBox2.Location = New System.Drawing.Point(284, 9)
        Me.NcSpinBox2.Margin = New System.Windows.Forms.Padding(5)
        Me.NcSpinBox2.Name = StringTable5.GetResourceId(8929)
        Me.NcSpinBox2.Size = New System.Drawing.Size(47, 24)
        Me.NcSpinBox2.TabIndex = 5
        Me.NcSpinBox2.Tag = StringTable5.GetResourceId(7909)
        '
        'NcPanel7
        '
        Me.NcPanel7.Controls.Add(Me.CheckUseGroupFillMedian)
        Me.NcPanel7.Controls.Add(Me.SplitButton3)
        Me.NcPanel7.Location = New System.Drawing.Point(85, 116)
        Me.NcPanel7.Name = StringTable5.GetResourceId(1452)
        Me.NcPanel7.Size = New System.Drawing.Size(239, 30)
        Me.NcPanel7.TabIndex = 10
        '
        'CheckUseGroupFillMedian
        '
        Me.CheckUseGroupFillMedian.AutoSize = True
        Me.CheckUseGroupFillMedian.Location = New System.Drawing.Point(120, 5)
        Me.CheckUseGroupFillMedian.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CheckUseGroupFillMedian.Name = StringTable5.GetResourceId(8978)
        Me.CheckUseGroupFillMedian.Size = New System.Drawing.Size(109, 20)
        Me.CheckUseGroupFillMedian.TabIndex = 2
        Me.CheckUseGroupFillMedian.Tag = StringTable5.GetResourceId(8549)
        Me.CheckUseGroupFillMedian.Text = StringTable5.GetResourceId(8554)
        Me.CheckUseGroupFillMedian.UseVisualStyleBackColor = True
        '
        'SplitButton3
        '
        Me.SplitButton3.ButtonCount = 60
        Me.SplitButton3.ButtonHeight = 0
        Me.SplitButton3.ButtonTextColor = System.Drawing.Color.DarkBlue
        Me.SplitButton3.ButtonWidth = 0
        Me.SplitButton3.ColumnCount = 10
        Me.SplitButton3.CustomButtonShow = True
        Me.SplitButton3.CustomButtonText = StringTable5.GetResourceId(6044)
        Me.SplitButton3.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(89, Byte), Integer))
        Me.SplitButton3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.SplitButton3.LabelBackgroundColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.SplitButton3.LabelForeColor = System.Drawing.Color.DarkBlue
        Me.SplitButton3.LabelLayoutString = StringTable5.GetResourceId(6081)
        Me.SplitButton3.LabelTextString = StringTable5.GetResourceId(6088)
        Me.SplitButton3.Location = New System.Drawing.Point(0, 0)
        Me.SplitButton3.Margin = New System.Windows.Forms.Padding(5)
        Me.SplitButton3.Name = StringTable5.GetResourceId(9027)
        Me.SplitButton3.Padding = New System.Windows.Forms.Padding(3, 2, 11, 2)
        Me.SplitButton3.popupHelper = Nothing
        Me.SplitButton3.SeparatorColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.SplitButton3.Size = New System.Drawing.Size(100, 28)
        Me.SplitButton3.TabIndex = 1
        Me.SplitButton3.Tag = StringTable5.GetResourceId(8608)
        Me.SplitButton3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.SplitButton3.UseVisualStyleBackColor = True
        '
        'PanelNC15
        '
        Me.PanelNC15.Controls.Add(Me.DropDownGroupType)
        Me.PanelNC15.Controls.Add(Me.Label8)
        Me.PanelNC15.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelNC15.Location = New System.Drawing.Point(0, 21)
        Me.PanelNC15.Name = StringTable5.GetResourceId(9048)
        Me.PanelNC15.Size = New System.Drawing.Size(426, 40)
        Me.PanelNC15.TabIndex = 0
        '
        'DropDownGroupType
        '
        Me.DropDownGroupType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DropDownGroupType.FormattingEnabled = True
        Me.DropDownGroupType.Items.AddRange(New Object() {StringTable5.GetResourceId(9067), StringTable5.GetResourceId(9076), StringTable5.GetResourceId(9079), StringTable5.GetResourceId(9082), StringTable5.GetResourceId(1952), StringTable5.GetResourceId(9085), StringTable5.GetResourceId(8909), StringTable5.GetResourceId(7909), StringTable5.GetResourceId(9088), StringTable5.GetResourceId(1955), StringTable5.GetResourceId(9091), StringTable5.GetResourceId(1960), StringTable5.GetResourceId(1965), StringTable5.GetResourceId(8434), StringTable5.GetResourceId(9096), StringTable5.GetResourceId(1970), StringTable5.GetResourceId(9101), StringTable5.GetResourceId(1975)})
        Me.DropDownGroupType.Location = New System.Drawing.Point(86, 8)
        Me.DropDownGroupType.Margin = New System.Windows.Forms.Padding(5)
        Me.DropDownGroupType.Name = StringTable5.GetResourceId(9106)
        Me.DropDownGroupType.Size = New System.Drawing.Size(80, 24)
        Me.DropDownGroupType.TabIndex = 2
        Me.DropDownGroupType.Tag = StringTable5.GetResourceId(1952)
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(5, 11)
        Me.Label8.Margin = New System.Windows.Forms.Padding(5)
        Me.Label8.Name = StringTable5.GetResourceId(6172)
        Me.Label8.Size = New System.Drawing.Size(53, 16)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = StringTable5.GetResourceId(9143)
        '
        'HeadingUnderline1
        '
        Me.HeadingUnderline1.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeadingUnderline1.LabelText = StringTable5.GetResourceId(9158)
        Me.HeadingUnderline1.Location = New System.Drawing.Point(0, 0)
        Me.HeadingUnderline1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.HeadingUnderline1.Name = StringTable5.GetResourceId(6261)
        Me.HeadingUnderline1.Size = New System.Drawing.Size(426, 21)
        Me.HeadingUnderline1.TabIndex = 0
        '
        'PanelNC11
        '
        Me.PanelNC11.Controls.Add(Me.PanelNC12)
        Me.PanelNC11.Controls.Add(Me.CheckPlotFill)
        Me.PanelNC11.Controls.Add(Me.PanelNC13)
        Me.PanelNC11.Controls.Add(Me.CheckPlotFrame)
        Me.PanelNC11.Controls.Add(Me.HeadingUnderline4)
        Me.PanelNC11.Location = New System.Drawing.Point(10, 136)
        Me.PanelNC11.Name = StringTable5.GetResourceId(9205)
        Me.PanelNC11.Size = New System.Drawing.Size(426, 116)
        Me.PanelNC11.TabIndex = 2
        '
        'PanelNC12
        '
        Me.PanelNC12.Controls.Add(Me.BtnPlotFill)
        Me.PanelNC12.Controls.Add(Me.Label13)
        Me.PanelNC12.Controls.Add(Me.SpinPlotFillTransparency)
        Me.PanelNC12.Location = New System.Drawing.Point(90, 30)
        Me.PanelNC12.Name = StringTable5.GetResourceId(9224)
        Me.PanelNC12.Size = New System.Drawing.Size(229, 39)
        Me.PanelNC12.TabIndex = 2
        '
        'BtnPlotFill
        '
        Me.BtnPlotFill.ButtonCount = 36
        Me.BtnPlotFill.ButtonHeight = 30
        Me.BtnPlotFill.ButtonTextColor = System.Drawing.SystemColors.ControlText
        Me.BtnPlotFill.ButtonWidth = 30
        Me.BtnPlotFill.ColumnCount = 9
        Me.BtnPlotFill.CustomButtonShow = True
        Me.BtnPlotFill.CustomButtonText = StringTable5.GetResourceId(6510)
        Me.BtnPlotFill.Location = New System.Drawing.Point(0, 0)
        Me.BtnPlotFill.Margin = New System.Windows.Forms.Padding(5)
        Me.BtnPlotFill.Name = StringTable5.GetResourceId(9243)
        Me.BtnPlotFill.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnPlotFill.popupHelper = Nothing
        Me.BtnPlotFill.Size = New System.Drawing.Size(56, 36)
        Me.BtnPlotFill.TabIndex = 1
        Me.BtnPlotFill.Tag = StringTable5.GetResourceId(8909)
        Me.BtnPlotFill.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(66, 9)
        Me.Label13.Margin = New System.Windows.Forms.Padding(5)
        Me.Label13.Name = StringTable5.GetResourceId(9268)
        Me.Label13.Size = New System.Drawing.Size(91, 16)
        Me.Label13.TabIndex = 2
        Me.Label13.Text = StringTable5.GetResourceId(6185)
        '
        'SpinPlotFillTransparency
        '
        Me.SpinPlotFillTransparency.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.SpinPlotFillTransparency.Location = New System.Drawing.Point(162, 7)
        Me.SpinPlotFillTransparency.Margin = New System.Windows.Forms.Padding(5)
        Me.SpinPlotFillTransparency.Name = StringTable5.GetResourceId(9283)
        Me.SpinPlotFillTransparency.Size = New System.Drawing.Size(47, 24)
        Me.SpinPlotFillTransparency.TabIndex = 3
        Me.SpinPlotFillTransparency.Tag = StringTable5.GetResourceId(7909)
        '
        'CheckPlotFill
        '
        Me.CheckPlotFill.AutoSize = True
        Me.CheckPlotFill.Location = New System.Drawing.Point(8, 39)
        Me.CheckPlotFill.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CheckPlotFill.Name = StringTable5.GetResourceId(9334)
        Me.CheckPlotFill.Size = New System.Drawing.Size(46, 20)
        Me.CheckPlotFill.TabIndex = 1
        Me.CheckPlotFill.Tag = StringTable5.GetResourceId(9085)
        Me.CheckPlotFill.Text = StringTable5.GetResourceId(8713)
        Me.CheckPlotFill.UseVisualStyleBackColor = True
        '
        'PanelNC13
        '
        Me.PanelNC13.Controls.Add(Me.BtnPlotFrame)
        Me.PanelNC13.Location = New System.Drawing.Point(90, 75)
        Me.PanelNC13.Name = StringTable5.GetResourceId(9363)
        Me.PanelNC13.Size = New System.Drawing.Size(101, 30)
        Me.PanelNC13.TabIndex = 4
        '
        'BtnPlotFrame
        '
        Me.BtnPlotFrame.ButtonCount = 60
        Me.BtnPlotFrame.ButtonHeight = 0
        Me.BtnPlotFrame.ButtonTextColor = System.Drawing.Color.DarkBlue
        Me.BtnPlotFrame.ButtonWidth = 0
        Me.BtnPlotFrame.ColumnCount = 10
        Me.BtnPlotFrame.CustomButtonShow = True
        Me.BtnPlotFrame.CustomButtonText = StringTable5.GetResourceId(6044)
        Me.BtnPlotFrame.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(89, Byte), Integer))
        Me.BtnPlotFrame.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnPlotFrame.LabelBackgroundColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.BtnPlotFrame.LabelForeColor = System.Drawing.Color.DarkBlue
        Me.BtnPlotFrame.LabelLayoutString = StringTable5.GetResourceId(6081)
        Me.BtnPlotFrame.LabelTextString = StringTable5.GetResourceId(6088)
        Me.BtnPlotFrame.Location = New System.Drawing.Point(0, 0)
        Me.BtnPlotFrame.Margin = New System.Windows.Forms.Padding(5)
        Me.BtnPlotFrame.Name = StringTable5.GetResourceId(9382)
        Me.BtnPlotFrame.Padding = New System.Windows.Forms.Padding(3, 2, 11, 2)
        Me.BtnPlotFrame.popupHelper = Nothing
        Me.BtnPlotFrame.SeparatorColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.BtnPlotFrame.Size = New System.Drawing.Size(100, 28)
        Me.BtnPlotFrame.TabIndex = 1
        Me.BtnPlotFrame.Tag = StringTable5.GetResourceId(1955)
        Me.BtnPlotFrame.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnPlotFrame.UseVisualStyleBackColor = True
        '
        'CheckPlotFrame
        '
        Me.CheckPlotFrame.AutoSize = True
        Me.CheckPlotFrame.Location = New System.Drawing.Point(8, 80)
        Me.CheckPlotFrame.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CheckPlotFrame.Name = StringTable5.GetResourceId(9409)
        Me.CheckPlotFrame.Size = New System.Drawing.Size(67, 20)
        Me.CheckPlotFrame.TabIndex = 3
        Me.CheckPlotFrame.Tag = StringTable5.GetResourceId(9088)
        Me.CheckPlotFrame.Text = StringTable5.GetResourceId(6250)
        Me.CheckPlotFrame.UseVisualStyleBackColor = True
        '
        'HeadingUnderline4
        '
        Me.HeadingUnderline4.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeadingUnderline4.LabelText = StringTable5.GetResourceId(9440)
        Me.HeadingUnderline4.Location = New System.Drawing.Point(0, 0)
        Me.HeadingUnderline4.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.HeadingUnderline4.Name = StringTable5.GetResourceId(9461)
        Me.HeadingUnderline4.Size = New System.Drawing.Size(426, 21)
        Me.HeadingUnderline4.TabIndex = 0
        '
        'PanelNC10
        '
        Me.PanelNC10.Controls.Add(Me.Label14)
        Me.PanelNC10.Controls.Add(Me.DropDownPosition)
        Me.PanelNC10.Controls.Add(Me.Label12)
        Me.PanelNC10.Controls.Add(Me.NcSpinBox6)
        Me.PanelNC10.Controls.Add(Me.NcLabel6)
        Me.PanelNC10.Controls.Add(Me.HeadingUnderline3)
        Me.PanelNC10.Controls.Add(Me.NcSpinBox5)
        Me.PanelNC10.Controls.Add(Me.NcLabel1)
        Me.PanelNC10.Controls.Add(Me.NcSpinBox1)
        Me.PanelNC10.Controls.Add(Me.NcLabel5)
        Me.PanelNC10.Location = New System.Drawing.Point(10, 10)
        Me.PanelNC10.Name = StringTable5.GetResourceId(9496)
        Me.PanelNC10.Size = New System.Drawing.Size(426, 126)
        Me.PanelNC10.TabIndex = 1
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(243, 98)
        Me.Label14.Margin = New System.Windows.Forms.Padding(5)
        Me.Label14.Name = StringTable5.GetResourceId(9515)
        Me.Label14.Size = New System.Drawing.Size(53, 16)
        Me.Label14.TabIndex = 8
        Me.Label14.Text = StringTable5.GetResourceId(9530)
        '
        'DropDownPosition
        '
        Me.DropDownPosition.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DropDownPosition.FormattingEnabled = True
        Me.DropDownPosition.Items.AddRange(New Object() {StringTable5.GetResourceId(9067), StringTable5.GetResourceId(9076), StringTable5.GetResourceId(9079), StringTable5.GetResourceId(9082), StringTable5.GetResourceId(1952), StringTable5.GetResourceId(9085), StringTable5.GetResourceId(8909), StringTable5.GetResourceId(7909), StringTable5.GetResourceId(9088), StringTable5.GetResourceId(1955), StringTable5.GetResourceId(9091), StringTable5.GetResourceId(1960), StringTable5.GetResourceId(1965), StringTable5.GetResourceId(8434), StringTable5.GetResourceId(9096), StringTable5.GetResourceId(1970), StringTable5.GetResourceId(9101), StringTable5.GetResourceId(1975)})
        Me.DropDownPosition.Location = New System.Drawing.Point(88, 29)
        Me.DropDownPosition.Margin = New System.Windows.Forms.Padding(5)
        Me.DropDownPosition.Name = StringTable5.GetResourceId(9545)
        Me.DropDownPosition.Size = New System.Drawing.Size(76, 24)
        Me.DropDownPosition.TabIndex = 1
        Me.DropDownPosition.Tag = StringTable5.GetResourceId(9076)
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(5, 32)
        Me.Label12.Margin = New System.Windows.Forms.Padding(5)
        Me.Label12.Name = StringTable5.GetResourceId(9580)
        Me.Label12.Size = New System.Drawing.Size(57, 16)
        Me.Label12.TabIndex = 1
        Me.Label12.Text = StringTable5.GetResourceId(9595)
        '
        'NcSpinBox6
        '
        Me.NcSpinBox6.Location = New System.Drawing.Point(172, 96)
        Me.NcSpinBox6.Margin = New System.Windows.Forms.Padding(5)
        Me.NcSpinBox6.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.NcSpinBox6.Name = StringTable5.GetResourceId(9614)
        Me.NcSpinBox6.Size = New System.Drawing.Size(46, 24)
        Me.NcSpinBox6.TabIndex = 3
        Me.NcSpinBox6.Tag = StringTable5.GetResourceId(9082)
        Me.NcSpinBox6.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'NcLabel6
        '
        Me.NcLabel6.AutoSize = True
        Me.NcLabel6.Location = New System.Drawing.Point(135, 98)
        Me.NcLabel6.Margin = New System.Windows.Forms.Padding(5)
        Me.NcLabel6.Name = StringTable5.GetResourceId(9649)
        Me.NcLabel6.Size = New System.Drawing.Size(34, 16)
        Me.NcLabel6.TabIndex = 6
        Me.NcLabel6.Text = StringTable5.GetResourceId(9662)
        '
        'HeadingUnderline3
        '
        Me.HeadingUnderline3.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeadingUnderline3.LabelText = StringTable5.GetResourceId(9673)
        Me.HeadingUnderline3.Location = New System.Drawing.Point(0, 0)
        Me.HeadingUnderline3.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.HeadingUnderline3.Name = StringTable5.GetResourceId(9708)
        Me.HeadingUnderline3.Size = New System.Drawing.Size(426, 21)
        Me.HeadingUnderline3.TabIndex = 0
        '
        'NcSpinBox5
        '
        Me.NcSpinBox5.Location = New System.Drawing.Point(301, 96)
        Me.NcSpinBox5.Margin = New System.Windows.Forms.Padding(5)
        Me.NcSpinBox5.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.NcSpinBox5.Name = StringTable5.GetResourceId(9743)
        Me.NcSpinBox5.Size = New System.Drawing.Size(46, 24)
        Me.NcSpinBox5.TabIndex = 4
        Me.NcSpinBox5.Tag = StringTable5.GetResourceId(9082)
        Me.NcSpinBox5.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'NcLabel1
        '
        Me.NcLabel1.AutoSize = True
        Me.NcLabel1.Location = New System.Drawing.Point(5, 65)
        Me.NcLabel1.Margin = New System.Windows.Forms.Padding(5)
        Me.NcLabel1.Name = StringTable5.GetResourceId(9780)
        Me.NcLabel1.Size = New System.Drawing.Size(70, 16)
        Me.NcLabel1.TabIndex = 3
        Me.NcLabel1.Text = StringTable5.GetResourceId(9797)
        '
        'NcSpinBox1
        '
        Me.NcSpinBox1.Location = New System.Drawing.Point(87, 63)
        Me.NcSpinBox1.Margin = New System.Windows.Forms.Padding(5)
        Me.NcSpinBox1.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.NcSpinBox1.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NcSpinBox1.Name = StringTable5.GetResourceId(9818)
        Me.NcSpinBox1.Size = New System.Drawing.Size(56, 24)
        Me.NcSpinBox1.TabIndex = 2
        Me.NcSpinBox1.Tag = StringTable5.GetResourceId(9079)
        Me.NcSpinBox1.Value = New Decimal(New Integer() {70, 0, 0, 0})
        '
        'NcLabel5
        '
        Me.NcLabel5.AutoSize = True
        Me.NcLabel5.Location = New System.Drawing.Point(5, 98)
        Me.NcLabel5.Margin = New System.Windows.Forms.Padding(5)
        Me.NcLabel5.Name = StringTable5.GetResourceId(6548)
        Me.NcLabel5.Size = New System.Drawing.Size(124, 16)
        Me.NcLabel5.TabIndex = 5
        Me.NcLabel5.Text = StringTable5.GetResourceId(9845)
        '
        'PanelBlueBorder3
        '
        Me.PanelBlueBorder3.Controls.Add(Me.PanelNC17)
        Me.PanelBlueBorder3.Location = New System.Drawing.Point(0, 0)
        Me.PanelBlueBorder3.Name = StringTable5.GetResourceId(9886)
        Me.PanelBlueBorder3.Padding = New System.Windows.Forms.Padding(1)
        Me.PanelBlueBorder3.Size = New System.Drawing.Size(206, 671)
        Me.PanelBlueBorder3.TabIndex = 3
        '
        'PanelNC17
        '
        Me.PanelNC17.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(251, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.PanelNC17.Controls.Add(Me.RichTextBoxNotes)
        Me.PanelNC17.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelNC17.Location = New System.Drawing.Point(1, 1)
        Me.PanelNC17.Name = StringTable5.GetResourceId(9919)
        Me.PanelNC17.Padding = New System.Windows.Forms.Padding(5)
        Me.PanelNC17.Size = New System.Drawing.Size(204, 669)
        Me.PanelNC17.TabIndex = 1
        '
        'RichTextBoxNotes
        '
        Me.RichTextBoxNotes.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(251, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.RichTextBoxNotes.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RichTextBoxNotes.DetectUrls = False
        Me.RichTextBoxNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RichTextBoxNotes.Location = New System.Drawing.Point(5, 5)
        Me.RichTextBoxNotes.Name = StringTable5.GetResourceId(9938)
        Me.RichTextBoxNotes.ReadOnly = True
        Me.RichTextBoxNotes.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.RichTextBoxNotes.Size = New System.Drawing.Size(194, 659)
        Me.RichTextBoxNotes.TabIndex = 0
        Me.RichTextBoxNotes.TabStop = False
        Me.RichTextBoxNotes.Text = ""
        '
        'NcPanel3
        '
        Me.NcPanel3.Controls.Add(Me.NcButton1)
        Me.NcPanel3.Controls.Add(Me.NcButton2)
        Me.NcPanel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.NcPanel3.Location = New System.Drawing.Point(5, 676)
        Me.NcPanel3.Name = StringTable5.GetResourceId(1496)
        Me.NcPanel3.Size = New System.Drawing.Size(671, 45)
        Me.NcPanel3.TabIndex = 1
        '
        'NcButton1
        '
        Me.NcButton1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NcButton1.Location = New System.Drawing.Point(466, 5)
        Me.NcButton1.Margin = New System.Windows.Forms.Padding(5)
        Me.NcButton1.Name = StringTable5.GetResourceId(5591)
        Me.NcButton1.Size = New System.Drawing.Size(100, 35)
        Me.NcButton1.TabIndex = 1
        Me.NcButton1.Text = StringTable5.GetResourceId(2467)
        Me.NcButton1.UseVisualStyleBackColor = True
        '
        'NcButton2
        '
        Me.NcButton2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NcButton2.Location = New System.Drawing.Point(571, 5)
        Me.NcButton2.Margin = New System.Windows.Forms.Padding(5)
        Me.NcButton2.Name = StringTable5.GetResourceId(5607)
        Me.NcButton2.Size = New System.Drawing.Size(100, 35)
        Me.NcButton2.TabIndex = 2
        Me.NcButton2.Text = StringTable5.GetResourceId(2439)
        Me.NcButton2.UseVisualStyleBackColor = True
        '
        'BorderBoxFrm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(681, 721)
        Me.Controls.Add(Me.FormBackPanel)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = StringTable5.GetResourceId(9973)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = StringTable5.GetResourceId(9973)
        Me.FormBackPanel.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.BlueBorderPanel.ResumeLayout(False)
        Me.NcPanel1.ResumeLayout(False)
        Me.NcPanel2.ResumeLayout(False)
        Me.NcPanel10.ResumeLayout(False)
        Me.NcPanel10.PerformLayout()
        Me.NcPanel11.ResumeLayout(False)
        Me.NcPanel11.PerformLayout()
        CType(Me.NcSpinBox9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpinOutlierTransparencySev, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NcPanel8.ResumeLayout(False)
        Me.NcPanel8.PerformLayout()
        CType(Me.NcSpinBox7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NcSpinBox8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NcPanel4.ResumeLayout(False)
        Me.PanelNC16.ResumeLayout(False)
        Me.PanelNC16.PerformLayout()
        Me.PanelNC14.ResumeLayout(False)
        Me.PanelNC14.PerformLayout()
        CType(Me.NcSpinBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NcSpinBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpinMarginBetween, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NcPanel6.ResumeLayout(False)
        Me.NcPanel6.PerformLayout()
        Me.NcPanel9.ResumeLayout(False)
        Me.NcPanel9.PerformLayout()
        Me.NcPanel5.ResumeLayout(False)
        Me.NcPanel5.PerformLayout()
        Me.PanelNC9.ResumeLayout(False)
        CType(Me.NcSpinBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NcPanel7.ResumeLayout(False)
        Me.NcPanel7.PerformLayout()
        Me.PanelNC15.ResumeLayout(False)
        Me.PanelNC15.PerformLayout()
        Me.PanelNC11.ResumeLayout(False)
        Me.PanelNC11.PerformLayout()
        Me.PanelNC12.ResumeLayout(False)
        Me.PanelNC12.PerformLayout()
        CType(Me.SpinPlotFillTransparency, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelNC13.ResumeLayout(False)
        Me.PanelNC10.ResumeLayout(False)
        Me.PanelNC10.PerformLayout()
        CType(Me.NcSpinBox6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NcSpinBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NcSpinBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelBlueBorder3.ResumeLayout(False)
        Me.PanelNC17.ResumeLayout(False)
        Me.NcPanel3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub


End Class
End Namespace
