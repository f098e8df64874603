Imports System.ComponentModel
Namespace PASS_2010
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public NotInheritable Class TicksHistoFrm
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
        Me.PanelNC116 = New Global.Controls.PanelNC()
        Me.Check_ExtendTicks = New Global.Controls.CheckBoxNC()
        Me.Spin_MinorCount = New Global.Controls.SpinBoxNC()
        Me.TextBox_MinorList = New Global.Controls.TextBoxNC()
        Me.HeadingUnderline49 = New Global.Controls.HeadingUnderline()
        Me.Radio_MinorAuto = New Global.Controls.RadioButtonNC()
        Me.Radio_MinorFrequency = New Global.Controls.RadioButtonNC()
        Me.Radio_MinorList = New Global.Controls.RadioButtonNC()
        Me.PanelNC29 = New Global.Controls.PanelNC()
        Me.PanelNC3 = New Global.Controls.PanelNC()
        Me.Spin_MidSkip = New Global.Controls.SpinBoxNC()
        Me.Radio_MidSkipCount = New Global.Controls.RadioButtonNC()
        Me.Radio_MidSkipAuto = New Global.Controls.RadioButtonNC()
        Me.LabelNC2 = New Global.Controls.LabelNC()
        Me.Radio_UseMidpoints = New Global.Controls.RadioButtonNC()
        Me.PanelNC2 = New Global.Controls.PanelNC()
        Me.Spin_BndSkip = New Global.Controls.SpinBoxNC()
        Me.Radio_BndSkipCount = New Global.Controls.RadioButtonNC()
        Me.Radio_BndSkipAuto = New Global.Controls.RadioButtonNC()
        Me.LabelNC1 = New Global.Controls.LabelNC()
        Me.Radio_UseBins = New Global.Controls.RadioButtonNC()
        Me.PanelNC71 = New Global.Controls.PanelNC()
        Me.LabelNC19 = New Global.Controls.LabelNC()
        Me.LabelNC20 = New Global.Controls.LabelNC()
        Me.TextBox_MinRefPt = New Global.Controls.TextBoxNC()
        Me.TextBox_MaxRefPt = New Global.Controls.TextBoxNC()
        Me.DropDown_MajIntervalType = New Global.Controls.ComboBoxNC()
        Me.Spin_MajorCount = New Global.Controls.SpinBoxNC()
        Me.Combo_MajorInterval = New Global.Controls.ComboBoxNC()
        Me.TextBox_MajorList = New Global.Controls.TextBoxNC()
        Me.HeadingUnderline13 = New Global.Controls.HeadingUnderline()
        Me.Radio_MajorList = New Global.Controls.RadioButtonNC()
        Me.Radio_AutoUsingRange = New Global.Controls.RadioButtonNC()
        Me.Radio_MajorInterval = New Global.Controls.RadioButtonNC()
        Me.Radio_MajorFrequency = New Global.Controls.RadioButtonNC()
        Me.PanelBlueBorder3 = New Global.Controls.PanelBlueBorder()
        Me.PanelNC7 = New Global.Controls.PanelNC()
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
        Me.PanelNC116.SuspendLayout()
        CType(Me.Spin_MinorCount, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelNC29.SuspendLayout()
        Me.PanelNC3.SuspendLayout()
        CType(Me.Spin_MidSkip, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelNC2.SuspendLayout()
        CType(Me.Spin_BndSkip, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelNC71.SuspendLayout()
        CType(Me.Spin_MajorCount, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelBlueBorder3.SuspendLayout()
        Me.PanelNC7.SuspendLayout()
        Me.PanelNC1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelFormBack1
        '
        Me.PanelFormBack1.Controls.Add(Me.SplitContainer1)
        Me.PanelFormBack1.Controls.Add(Me.PanelNC1)
        Me.PanelFormBack1.Location = New System.Drawing.Point(0, 0)
        Me.PanelFormBack1.Name = "PanelFormBack1"
        Me.PanelFormBack1.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.PanelFormBack1.Size = New System.Drawing.Size(673, 595)
        Me.PanelFormBack1.TabIndex = 271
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
        Me.SplitContainer1.Size = New System.Drawing.Size(663, 545)
        Me.SplitContainer1.SplitterDistance = 453
        Me.SplitContainer1.SplitterWidth = 5
        Me.SplitContainer1.TabIndex = 0
        '
        'PanelBlueBorder1
        '
        Me.PanelBlueBorder1.Controls.Add(Me.PanelNC5)
        Me.PanelBlueBorder1.Location = New System.Drawing.Point(0, 0)
        Me.PanelBlueBorder1.Name = "PanelBlueBorder1"
        Me.PanelBlueBorder1.Padding = New System.Windows.Forms.Padding(1)
        Me.PanelBlueBorder1.Size = New System.Drawing.Size(453, 545)
        Me.PanelBlueBorder1.TabIndex = 1
        '
        'PanelNC5
        '
        Me.PanelNC5.AutoScroll = True
        Me.PanelNC5.BackColor = System.Drawing.Color.White
        Me.PanelNC5.Controls.Add(Me.PanelNC6)
        Me.PanelNC5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelNC5.Location = New System.Drawing.Point(1, 1)
        Me.PanelNC5.Name = "PanelNC5"
        Me.PanelNC5.Size = New System.Drawing.Size(451, 543)
        Me.PanelNC5.TabIndex = 1
        '
        'PanelNC6
        '
        Me.PanelNC6.AutoScroll = True
        Me.PanelNC6.Controls.Add(Me.PanelNC116)
        Me.PanelNC6.Controls.Add(Me.PanelNC29)
        Me.PanelNC6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelNC6.Location = New System.Drawing.Point(0, 0)
        Me.PanelNC6.Name = "PanelNC6"
        Me.PanelNC6.Size = New System.Drawing.Size(451, 543)
        Me.PanelNC6.TabIndex = 1
        '
        'PanelNC116
        '
        Me.PanelNC116.Controls.Add(Me.Check_ExtendTicks)
        Me.PanelNC116.Controls.Add(Me.Spin_MinorCount)
        Me.PanelNC116.Controls.Add(Me.TextBox_MinorList)
        Me.PanelNC116.Controls.Add(Me.HeadingUnderline49)
        Me.PanelNC116.Controls.Add(Me.Radio_MinorAuto)
        Me.PanelNC116.Controls.Add(Me.Radio_MinorFrequency)
        Me.PanelNC116.Controls.Add(Me.Radio_MinorList)
        Me.PanelNC116.Location = New System.Drawing.Point(10, 349)
        Me.PanelNC116.Name = "PanelNC116"
        Me.PanelNC116.Size = New System.Drawing.Size(417, 179)
        Me.PanelNC116.TabIndex = 2
        '
        'Check_ExtendTicks
        '
        Me.Check_ExtendTicks.AutoSize = True
        Me.Check_ExtendTicks.Location = New System.Drawing.Point(10, 149)
        Me.Check_ExtendTicks.Margin = New System.Windows.Forms.Padding(5)
        Me.Check_ExtendTicks.Name = "Check_ExtendTicks"
        Me.Check_ExtendTicks.Size = New System.Drawing.Size(246, 20)
        Me.Check_ExtendTicks.TabIndex = 6
        Me.Check_ExtendTicks.Tag = "ExtendMinorTicks"
        Me.Check_ExtendTicks.Text = "Extend short ticks for longer ones"
        Me.Check_ExtendTicks.UseVisualStyleBackColor = True
        '
        'Spin_MinorCount
        '
        Me.Spin_MinorCount.Location = New System.Drawing.Point(94, 62)
        Me.Spin_MinorCount.Margin = New System.Windows.Forms.Padding(5)
        Me.Spin_MinorCount.Maximum = New Decimal(New Integer() {500, 0, 0, 0})
        Me.Spin_MinorCount.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.Spin_MinorCount.Name = "Spin_MinorCount"
        Me.Spin_MinorCount.Size = New System.Drawing.Size(47, 24)
        Me.Spin_MinorCount.TabIndex = 4
        Me.Spin_MinorCount.Tag = "MinorCountIn"
        Me.Spin_MinorCount.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'TextBox_MinorList
        '
        Me.TextBox_MinorList.Location = New System.Drawing.Point(68, 95)
        Me.TextBox_MinorList.Margin = New System.Windows.Forms.Padding(5)
        Me.TextBox_MinorList.Multiline = True
        Me.TextBox_MinorList.Name = "TextBox_MinorList"
        Me.TextBox_MinorList.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox_MinorList.Size = New System.Drawing.Size(336, 42)
        Me.TextBox_MinorList.TabIndex = 5
        Me.TextBox_MinorList.Tag = "MinorList"
        '
        'HeadingUnderline49
        '
        Me.HeadingUnderline49.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeadingUnderline49.LabelText = "Method of Displaying Minor Ticks"
        Me.HeadingUnderline49.Location = New System.Drawing.Point(0, 0)
        Me.HeadingUnderline49.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.HeadingUnderline49.Name = "HeadingUnderline49"
        Me.HeadingUnderline49.Size = New System.Drawing.Size(417, 21)
        Me.HeadingUnderline49.TabIndex = 0
        '
        'Radio_MinorAuto
        '
        Me.Radio_MinorAuto.AutoSize = True
        Me.Radio_MinorAuto.Location = New System.Drawing.Point(10, 29)
        Me.Radio_MinorAuto.Margin = New System.Windows.Forms.Padding(5)
        Me.Radio_MinorAuto.Name = "Radio_MinorAuto"
        Me.Radio_MinorAuto.Size = New System.Drawing.Size(55, 20)
        Me.Radio_MinorAuto.TabIndex = 1
        Me.Radio_MinorAuto.TabStop = True
        Me.Radio_MinorAuto.Tag = "Minor_Auto"
        Me.Radio_MinorAuto.Text = "Auto"
        Me.Radio_MinorAuto.UseVisualStyleBackColor = True
        '
        'Radio_MinorFrequency
        '
        Me.Radio_MinorFrequency.AutoSize = True
        Me.Radio_MinorFrequency.Location = New System.Drawing.Point(10, 62)
        Me.Radio_MinorFrequency.Margin = New System.Windows.Forms.Padding(5)
        Me.Radio_MinorFrequency.Name = "Radio_MinorFrequency"
        Me.Radio_MinorFrequency.Size = New System.Drawing.Size(79, 20)
        Me.Radio_MinorFrequency.TabIndex = 2
        Me.Radio_MinorFrequency.TabStop = True
        Me.Radio_MinorFrequency.Tag = "Minor_Frequency"
        Me.Radio_MinorFrequency.Text = "# between"
        Me.Radio_MinorFrequency.UseVisualStyleBackColor = True
        '
        'Radio_MinorList
        '
        Me.Radio_MinorList.AutoSize = True
        Me.Radio_MinorList.Location = New System.Drawing.Point(10, 96)
        Me.Radio_MinorList.Margin = New System.Windows.Forms.Padding(5)
        Me.Radio_MinorList.Name = "Radio_MinorList"
        Me.Radio_MinorList.Size = New System.Drawing.Size(53, 20)
        Me.Radio_MinorList.TabIndex = 3
        Me.Radio_MinorList.TabStop = True
        Me.Radio_MinorList.Tag = "Minor_List"
        Me.Radio_MinorList.Text = "List"
        Me.Radio_MinorList.UseVisualStyleBackColor = True
        '
        'PanelNC29
        '
        Me.PanelNC29.Controls.Add(Me.PanelNC3)
        Me.PanelNC29.Controls.Add(Me.Radio_UseMidpoints)
        Me.PanelNC29.Controls.Add(Me.PanelNC2)
        Me.PanelNC29.Controls.Add(Me.Radio_UseBins)
        Me.PanelNC29.Controls.Add(Me.PanelNC71)
        Me.PanelNC29.Controls.Add(Me.DropDown_MajIntervalType)
        Me.PanelNC29.Controls.Add(Me.Spin_MajorCount)
        Me.PanelNC29.Controls.Add(Me.Combo_MajorInterval)
        Me.PanelNC29.Controls.Add(Me.TextBox_MajorList)
        Me.PanelNC29.Controls.Add(Me.HeadingUnderline13)
        Me.PanelNC29.Controls.Add(Me.Radio_MajorList)
        Me.PanelNC29.Controls.Add(Me.Radio_AutoUsingRange)
        Me.PanelNC29.Controls.Add(Me.Radio_MajorInterval)
        Me.PanelNC29.Controls.Add(Me.Radio_MajorFrequency)
        Me.PanelNC29.Location = New System.Drawing.Point(10, 10)
        Me.PanelNC29.Name = "PanelNC29"
        Me.PanelNC29.Size = New System.Drawing.Size(417, 331)
        Me.PanelNC29.TabIndex = 1
        Me.PanelNC29.Tag = ""
        '
        'PanelNC3
        '
        Me.PanelNC3.Controls.Add(Me.Spin_MidSkip)
        Me.PanelNC3.Controls.Add(Me.Radio_MidSkipCount)
        Me.PanelNC3.Controls.Add(Me.Radio_MidSkipAuto)
        Me.PanelNC3.Controls.Add(Me.LabelNC2)
        Me.PanelNC3.Location = New System.Drawing.Point(49, 143)
        Me.PanelNC3.Name = "PanelNC3"
        Me.PanelNC3.Size = New System.Drawing.Size(355, 26)
        Me.PanelNC3.TabIndex = 13
        '
        'Spin_MidSkip
        '
        Me.Spin_MidSkip.Location = New System.Drawing.Point(302, 1)
        Me.Spin_MidSkip.Margin = New System.Windows.Forms.Padding(5)
        Me.Spin_MidSkip.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.Spin_MidSkip.Name = "Spin_MidSkip"
        Me.Spin_MidSkip.Size = New System.Drawing.Size(50, 24)
        Me.Spin_MidSkip.TabIndex = 6
        Me.Spin_MidSkip.Tag = "MajorCountIn"
        Me.Spin_MidSkip.Value = New Decimal(New Integer() {223, 0, 0, 0})
        '
        'Radio_MidSkipCount
        '
        Me.Radio_MidSkipCount.AutoSize = True
        Me.Radio_MidSkipCount.Location = New System.Drawing.Point(240, 1)
        Me.Radio_MidSkipCount.Margin = New System.Windows.Forms.Padding(5)
        Me.Radio_MidSkipCount.Name = "Radio_MidSkipCount"
        Me.Radio_MidSkipCount.Size = New System.Drawing.Size(58, 20)
        Me.Radio_MidSkipCount.TabIndex = 3
        Me.Radio_MidSkipCount.TabStop = True
        Me.Radio_MidSkipCount.Tag = "Major_Count"
        Me.Radio_MidSkipCount.Text = "count"
        Me.Radio_MidSkipCount.UseVisualStyleBackColor = True
        '
        'Radio_MidSkipAuto
        '
        Me.Radio_MidSkipAuto.AutoSize = True
        Me.Radio_MidSkipAuto.Location = New System.Drawing.Point(175, 1)
        Me.Radio_MidSkipAuto.Margin = New System.Windows.Forms.Padding(5)
        Me.Radio_MidSkipAuto.Name = "Radio_MidSkipAuto"
        Me.Radio_MidSkipAuto.Size = New System.Drawing.Size(55, 20)
        Me.Radio_MidSkipAuto.TabIndex = 2
        Me.Radio_MidSkipAuto.TabStop = True
        Me.Radio_MidSkipAuto.Tag = "Major_Interval"
        Me.Radio_MidSkipAuto.Text = "Auto"
        Me.Radio_MidSkipAuto.UseVisualStyleBackColor = True
        '
        'LabelNC2
        '
        Me.LabelNC2.AutoSize = True
        Me.LabelNC2.Location = New System.Drawing.Point(3, 3)
        Me.LabelNC2.Margin = New System.Windows.Forms.Padding(5)
        Me.LabelNC2.Name = "LabelNC2"
        Me.LabelNC2.Size = New System.Drawing.Size(154, 16)
        Me.LabelNC2.TabIndex = 1
        Me.LabelNC2.Text = "Skip middle labels every:"
        '
        'Radio_UseMidpoints
        '
        Me.Radio_UseMidpoints.AutoSize = True
        Me.Radio_UseMidpoints.Location = New System.Drawing.Point(10, 118)
        Me.Radio_UseMidpoints.Margin = New System.Windows.Forms.Padding(5)
        Me.Radio_UseMidpoints.Name = "Radio_UseMidpoints"
        Me.Radio_UseMidpoints.Size = New System.Drawing.Size(104, 20)
        Me.Radio_UseMidpoints.TabIndex = 3
        Me.Radio_UseMidpoints.TabStop = True
        Me.Radio_UseMidpoints.Tag = "Major_List"
        Me.Radio_UseMidpoints.Text = "Midpoints"
        Me.Radio_UseMidpoints.UseVisualStyleBackColor = True
        '
        'PanelNC2
        '
        Me.PanelNC2.Controls.Add(Me.Spin_BndSkip)
        Me.PanelNC2.Controls.Add(Me.Radio_BndSkipCount)
        Me.PanelNC2.Controls.Add(Me.Radio_BndSkipAuto)
        Me.PanelNC2.Controls.Add(Me.LabelNC1)
        Me.PanelNC2.Location = New System.Drawing.Point(49, 87)
        Me.PanelNC2.Name = "PanelNC2"
        Me.PanelNC2.Size = New System.Drawing.Size(355, 26)
        Me.PanelNC2.TabIndex = 11
        '
        'Spin_BndSkip
        '
        Me.Spin_BndSkip.Location = New System.Drawing.Point(302, 1)
        Me.Spin_BndSkip.Margin = New System.Windows.Forms.Padding(5)
        Me.Spin_BndSkip.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.Spin_BndSkip.Name = "Spin_BndSkip"
        Me.Spin_BndSkip.Size = New System.Drawing.Size(50, 24)
        Me.Spin_BndSkip.TabIndex = 6
        Me.Spin_BndSkip.Tag = "MajorCountIn"
        Me.Spin_BndSkip.Value = New Decimal(New Integer() {223, 0, 0, 0})
        '
        'Radio_BndSkipCount
        '
        Me.Radio_BndSkipCount.AutoSize = True
        Me.Radio_BndSkipCount.Location = New System.Drawing.Point(240, 1)
        Me.Radio_BndSkipCount.Margin = New System.Windows.Forms.Padding(5)
        Me.Radio_BndSkipCount.Name = "Radio_BndSkipCount"
        Me.Radio_BndSkipCount.Size = New System.Drawing.Size(58, 20)
        Me.Radio_BndSkipCount.TabIndex = 3
        Me.Radio_BndSkipCount.TabStop = True
        Me.Radio_BndSkipCount.Tag = "Major_Count"
        Me.Radio_BndSkipCount.Text = "count"
        Me.Radio_BndSkipCount.UseVisualStyleBackColor = True
        '
        'Radio_BndSkipAuto
        '
        Me.Radio_BndSkipAuto.AutoSize = True
        Me.Radio_BndSkipAuto.Location = New System.Drawing.Point(175, 1)
        Me.Radio_BndSkipAuto.Margin = New System.Windows.Forms.Padding(5)
        Me.Radio_BndSkipAuto.Name = "Radio_BndSkipAuto"
        Me.Radio_BndSkipAuto.Size = New System.Drawing.Size(55, 20)
        Me.Radio_BndSkipAuto.TabIndex = 2
        Me.Radio_BndSkipAuto.TabStop = True
        Me.Radio_BndSkipAuto.Tag = "Major_Interval"
        Me.Radio_BndSkipAuto.Text = "Auto"
        Me.Radio_BndSkipAuto.UseVisualStyleBackColor = True
        '
        'LabelNC1
        '
        Me.LabelNC1.AutoSize = True
        Me.LabelNC1.Location = New System.Drawing.Point(3, 3)
        Me.LabelNC1.Margin = New System.Windows.Forms.Padding(5)
        Me.LabelNC1.Name = "LabelNC1"
        Me.LabelNC1.Size = New System.Drawing.Size(163, 16)
        Me.LabelNC1.TabIndex = 1
        Me.LabelNC1.Text = "Skip boundary labels every:"
        '
        'Radio_UseBins
        '
        Me.Radio_UseBins.AutoSize = True
        Me.Radio_UseBins.Location = New System.Drawing.Point(10, 62)
        Me.Radio_UseBins.Margin = New System.Windows.Forms.Padding(5)
        Me.Radio_UseBins.Name = "Radio_UseBins"
        Me.Radio_UseBins.Size = New System.Drawing.Size(113, 20)
        Me.Radio_UseBins.TabIndex = 2
        Me.Radio_UseBins.TabStop = True
        Me.Radio_UseBins.Tag = "Major_List"
        Me.Radio_UseBins.Text = "List"
        Me.Radio_UseBins.UseVisualStyleBackColor = True
        '
        'PanelNC71
        '
        Me.PanelNC71.Controls.Add(Me.LabelNC19)
        Me.PanelNC71.Controls.Add(Me.LabelNC20)
        Me.PanelNC71.Controls.Add(Me.TextBox_MinRefPt)
        Me.PanelNC71.Controls.Add(Me.TextBox_MaxRefPt)
        Me.PanelNC71.Location = New System.Drawing.Point(26, 302)
        Me.PanelNC71.Name = "PanelNC71"
        Me.PanelNC71.Size = New System.Drawing.Size(361, 26)
        Me.PanelNC71.TabIndex = 9
        '
        'LabelNC19
        '
        Me.LabelNC19.AutoSize = True
        Me.LabelNC19.Location = New System.Drawing.Point(3, 3)
        Me.LabelNC19.Margin = New System.Windows.Forms.Padding(5)
        Me.LabelNC19.Name = "LabelNC19"
        Me.LabelNC19.Size = New System.Drawing.Size(33, 16)
        Me.LabelNC19.TabIndex = 1
        Me.LabelNC19.Text = "count"
        '
        'LabelNC20
        '
        Me.LabelNC20.AutoSize = True
        Me.LabelNC20.Location = New System.Drawing.Point(172, 3)
        Me.LabelNC20.Margin = New System.Windows.Forms.Padding(5)
        Me.LabelNC20.Name = "LabelNC20"
        Me.LabelNC20.Size = New System.Drawing.Size(36, 16)
        Me.LabelNC20.TabIndex = 3
        Me.LabelNC20.Text = "Auto"
        '
        'TextBox_MinRefPt
        '
        Me.TextBox_MinRefPt.Location = New System.Drawing.Point(42, 0)
        Me.TextBox_MinRefPt.Margin = New System.Windows.Forms.Padding(5)
        Me.TextBox_MinRefPt.Name = "TextBox_MinRefPt"
        Me.TextBox_MinRefPt.Size = New System.Drawing.Size(101, 24)
        Me.TextBox_MinRefPt.TabIndex = 10
        Me.TextBox_MinRefPt.Tag = "MinRefPtStr"
        '
        'TextBox_MaxRefPt
        '
        Me.TextBox_MaxRefPt.Location = New System.Drawing.Point(218, 0)
        Me.TextBox_MaxRefPt.Margin = New System.Windows.Forms.Padding(5)
        Me.TextBox_MaxRefPt.Name = "TextBox_MaxRefPt"
        Me.TextBox_MaxRefPt.Size = New System.Drawing.Size(101, 24)
        Me.TextBox_MaxRefPt.TabIndex = 11
        Me.TextBox_MaxRefPt.Tag = "MaxRefPtStr"
        '
        'DropDown_MajIntervalType
        '
        Me.DropDown_MajIntervalType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DropDown_MajIntervalType.FormattingEnabled = True
        Me.DropDown_MajIntervalType.Items.AddRange(New Object() {"Each", "%"})
        Me.DropDown_MajIntervalType.Location = New System.Drawing.Point(201, 209)
        Me.DropDown_MajIntervalType.Margin = New System.Windows.Forms.Padding(5, 5, 0, 5)
        Me.DropDown_MajIntervalType.Name = "DropDown_MajIntervalType"
        Me.DropDown_MajIntervalType.Size = New System.Drawing.Size(203, 24)
        Me.DropDown_MajIntervalType.TabIndex = 7
        Me.DropDown_MajIntervalType.Tag = "MajorUnitType"
        '
        'Spin_MajorCount
        '
        Me.Spin_MajorCount.Location = New System.Drawing.Point(94, 176)
        Me.Spin_MajorCount.Margin = New System.Windows.Forms.Padding(5)
        Me.Spin_MajorCount.Maximum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.Spin_MajorCount.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.Spin_MajorCount.Name = "Spin_MajorCount"
        Me.Spin_MajorCount.Size = New System.Drawing.Size(47, 24)
        Me.Spin_MajorCount.TabIndex = 5
        Me.Spin_MajorCount.Tag = "MajorCountIn"
        Me.Spin_MajorCount.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'Combo_MajorInterval
        '
        Me.Combo_MajorInterval.FormattingEnabled = True
        Me.Combo_MajorInterval.Items.AddRange(New Object() {"0.05", "0.1", "0.25", "0.5", "2", "5", "10", "25", "50", "100", "500", "1000", "5000"})
        Me.Combo_MajorInterval.Location = New System.Drawing.Point(93, 209)
        Me.Combo_MajorInterval.Margin = New System.Windows.Forms.Padding(5)
        Me.Combo_MajorInterval.Name = "Combo_MajorInterval"
        Me.Combo_MajorInterval.Size = New System.Drawing.Size(98, 24)
        Me.Combo_MajorInterval.TabIndex = 6
        Me.Combo_MajorInterval.Tag = "MajorUnitIn"
        '
        'TextBox_MajorList
        '
        Me.TextBox_MajorList.Location = New System.Drawing.Point(68, 243)
        Me.TextBox_MajorList.Margin = New System.Windows.Forms.Padding(5)
        Me.TextBox_MajorList.Multiline = True
        Me.TextBox_MajorList.Name = "TextBox_MajorList"
        Me.TextBox_MajorList.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox_MajorList.Size = New System.Drawing.Size(336, 42)
        Me.TextBox_MajorList.TabIndex = 9
        Me.TextBox_MajorList.Tag = "MajorList"
        Me.TextBox_MajorList.Text = "This option not yet implemented."
        '
        'HeadingUnderline13
        '
        Me.HeadingUnderline13.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeadingUnderline13.LabelText = "Method of Displaying Major Ticks"
        Me.HeadingUnderline13.Location = New System.Drawing.Point(0, 0)
        Me.HeadingUnderline13.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.HeadingUnderline13.Name = "HeadingUnderline13"
        Me.HeadingUnderline13.Size = New System.Drawing.Size(417, 21)
        Me.HeadingUnderline13.TabIndex = 0
        '
        'Radio_MajorList
        '
        Me.Radio_MajorList.AutoSize = True
        Me.Radio_MajorList.Location = New System.Drawing.Point(10, 244)
        Me.Radio_MajorList.Margin = New System.Windows.Forms.Padding(5)
        Me.Radio_MajorList.Name = "Radio_MajorList"
        Me.Radio_MajorList.Size = New System.Drawing.Size(53, 20)
        Me.Radio_MajorList.TabIndex = 8
        Me.Radio_MajorList.TabStop = True
        Me.Radio_MajorList.Tag = "Major_List"
        Me.Radio_MajorList.Text = "List"
        Me.Radio_MajorList.UseVisualStyleBackColor = True
        '
        'Radio_AutoUsingRange
        '
        Me.Radio_AutoUsingRange.AutoSize = True
        Me.Radio_AutoUsingRange.Location = New System.Drawing.Point(10, 32)
        Me.Radio_AutoUsingRange.Margin = New System.Windows.Forms.Padding(5)
        Me.Radio_AutoUsingRange.Name = "Radio_AutoUsingRange"
        Me.Radio_AutoUsingRange.Size = New System.Drawing.Size(55, 20)
        Me.Radio_AutoUsingRange.TabIndex = 1
        Me.Radio_AutoUsingRange.TabStop = True
        Me.Radio_AutoUsingRange.Tag = "Major_Auto"
        Me.Radio_AutoUsingRange.Text = "Auto"
        Me.Radio_AutoUsingRange.UseVisualStyleBackColor = True
        '
        'Radio_MajorInterval
        '
        Me.Radio_MajorInterval.AutoSize = True
        Me.Radio_MajorInterval.Location = New System.Drawing.Point(10, 210)
        Me.Radio_MajorInterval.Margin = New System.Windows.Forms.Padding(5)
        Me.Radio_MajorInterval.Name = "Radio_MajorInterval"
        Me.Radio_MajorInterval.Size = New System.Drawing.Size(77, 20)
        Me.Radio_MajorInterval.TabIndex = 5
        Me.Radio_MajorInterval.TabStop = True
        Me.Radio_MajorInterval.Tag = "Major_Interval"
        Me.Radio_MajorInterval.Text = "Interval between"
        Me.Radio_MajorInterval.UseVisualStyleBackColor = True
        '
        'Radio_MajorFrequency
        '
        Me.Radio_MajorFrequency.AutoSize = True
        Me.Radio_MajorFrequency.Location = New System.Drawing.Point(10, 176)
        Me.Radio_MajorFrequency.Margin = New System.Windows.Forms.Padding(5)
        Me.Radio_MajorFrequency.Name = "Radio_MajorFrequency"
        Me.Radio_MajorFrequency.Size = New System.Drawing.Size(79, 20)
        Me.Radio_MajorFrequency.TabIndex = 4
        Me.Radio_MajorFrequency.TabStop = True
        Me.Radio_MajorFrequency.Tag = "Minor_Frequency"
        Me.Radio_MajorFrequency.Text = "# between"
        Me.Radio_MajorFrequency.UseVisualStyleBackColor = True
        '
        'PanelBlueBorder3
        '
        Me.PanelBlueBorder3.Controls.Add(Me.PanelNC7)
        Me.PanelBlueBorder3.Location = New System.Drawing.Point(0, 0)
        Me.PanelBlueBorder3.Name = "PanelBlueBorder3"
        Me.PanelBlueBorder3.Padding = New System.Windows.Forms.Padding(1)
        Me.PanelBlueBorder3.Size = New System.Drawing.Size(205, 545)
        Me.PanelBlueBorder3.TabIndex = 4
        '
        'PanelNC7
        '
        Me.PanelNC7.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(251, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.PanelNC7.Controls.Add(Me.RichTextBox_Notes)
        Me.PanelNC7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelNC7.Location = New System.Drawing.Point(1, 1)
        Me.PanelNC7.Name = "PanelNC7"
        Me.PanelNC7.Padding = New System.Windows.Forms.Padding(5)
        Me.PanelNC7.Size = New System.Drawing.Size(203, 543)
        Me.PanelNC7.TabIndex = 6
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
        Me.RichTextBox_Notes.Size = New System.Drawing.Size(193, 533)
        Me.RichTextBox_Notes.TabIndex = 0
        Me.RichTextBox_Notes.TabStop = False
        Me.RichTextBox_Notes.Text = ""
        '
        'PanelNC1
        '
        Me.PanelNC1.Controls.Add(Me.OkBtn)
        Me.PanelNC1.Controls.Add(Me.CancelBtn)
        Me.PanelNC1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelNC1.Location = New System.Drawing.Point(5, 550)
        Me.PanelNC1.Name = "PanelNC1"
        Me.PanelNC1.Size = New System.Drawing.Size(663, 45)
        Me.PanelNC1.TabIndex = 1
        '
        'OkBtn
        '
        Me.OkBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OkBtn.Location = New System.Drawing.Point(458, 5)
        Me.OkBtn.Margin = New System.Windows.Forms.Padding(5)
        Me.OkBtn.Name = "OkBtn"
        Me.OkBtn.Size = New System.Drawing.Size(100, 35)
        Me.OkBtn.TabIndex = 1
        Me.OkBtn.Text = "Close"
        Me.OkBtn.UseVisualStyleBackColor = True
        '
        'CancelBtn
        '
        Me.CancelBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelBtn.Location = New System.Drawing.Point(563, 5)
        Me.CancelBtn.Margin = New System.Windows.Forms.Padding(5)
        Me.CancelBtn.Name = "CancelBtn"
        Me.CancelBtn.Size = New System.Drawing.Size(100, 35)
        Me.CancelBtn.TabIndex = 2
        Me.CancelBtn.Text = "Help"
        Me.CancelBtn.UseVisualStyleBackColor = True
        '
        'TicksHistoFrm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(673, 595)
        Me.Controls.Add(Me.PanelFormBack1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TicksHistoFrm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "TicksHistoFrm"
        Me.PanelFormBack1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.PanelBlueBorder1.ResumeLayout(False)
        Me.PanelNC5.ResumeLayout(False)
        Me.PanelNC6.ResumeLayout(False)
        Me.PanelNC116.ResumeLayout(False)
        Me.PanelNC116.PerformLayout()
        CType(Me.Spin_MinorCount, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelNC29.ResumeLayout(False)
        Me.PanelNC29.PerformLayout()
        Me.PanelNC3.ResumeLayout(False)
        Me.PanelNC3.PerformLayout()
        CType(Me.Spin_MidSkip, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelNC2.ResumeLayout(False)
        Me.PanelNC2.PerformLayout()
        CType(Me.Spin_BndSkip, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelNC71.ResumeLayout(False)
        Me.PanelNC71.PerformLayout()
        CType(Me.Spin_MajorCount, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelBlueBorder3.ResumeLayout(False)
        Me.PanelNC7.ResumeLayout(False)
        Me.PanelNC1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelFormBack1 As Global.Controls.PanelFormBack
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents PanelBlueBorder1 As Global.Controls.PanelBlueBorder
    Friend WithEvents PanelNC5 As Global.Controls.PanelNC
    Friend WithEvents PanelNC6 As Global.Controls.PanelNC
    Friend WithEvents PanelNC116 As Global.Controls.PanelNC
    Friend WithEvents Check_ExtendTicks As Global.Controls.CheckBoxNC
    Friend WithEvents Spin_MinorCount As Global.Controls.SpinBoxNC
    Friend WithEvents TextBox_MinorList As Global.Controls.TextBoxNC
    Friend WithEvents HeadingUnderline49 As Global.Controls.HeadingUnderline
    Friend WithEvents Radio_MinorAuto As Global.Controls.RadioButtonNC
    Friend WithEvents Radio_MinorFrequency As Global.Controls.RadioButtonNC
    Friend WithEvents Radio_MinorList As Global.Controls.RadioButtonNC
    Friend WithEvents PanelNC29 As Global.Controls.PanelNC
    Friend WithEvents PanelNC71 As Global.Controls.PanelNC
    Friend WithEvents LabelNC19 As Global.Controls.LabelNC
    Friend WithEvents LabelNC20 As Global.Controls.LabelNC
    Friend WithEvents TextBox_MinRefPt As Global.Controls.TextBoxNC
    Friend WithEvents TextBox_MaxRefPt As Global.Controls.TextBoxNC
    Friend WithEvents DropDown_MajIntervalType As Global.Controls.ComboBoxNC
    Friend WithEvents Spin_MajorCount As Global.Controls.SpinBoxNC
    Friend WithEvents Combo_MajorInterval As Global.Controls.ComboBoxNC
    Friend WithEvents TextBox_MajorList As Global.Controls.TextBoxNC
    Friend WithEvents HeadingUnderline13 As Global.Controls.HeadingUnderline
    Friend WithEvents Radio_MajorList As Global.Controls.RadioButtonNC
    Friend WithEvents Radio_AutoUsingRange As Global.Controls.RadioButtonNC
    Friend WithEvents Radio_MajorInterval As Global.Controls.RadioButtonNC
    Friend WithEvents Radio_MajorFrequency As Global.Controls.RadioButtonNC
    Friend WithEvents PanelBlueBorder3 As Global.Controls.PanelBlueBorder
    Friend WithEvents PanelNC1 As Global.Controls.PanelNC
    Friend WithEvents OkBtn As Global.Controls.ButtonNC
    Friend WithEvents CancelBtn As Global.Controls.ButtonNC
    Friend WithEvents Radio_UseBins As Global.Controls.RadioButtonNC
    Friend WithEvents PanelNC2 As Global.Controls.PanelNC
    Friend WithEvents Spin_BndSkip As Global.Controls.SpinBoxNC
    Friend WithEvents Radio_BndSkipCount As Global.Controls.RadioButtonNC
    Friend WithEvents Radio_BndSkipAuto As Global.Controls.RadioButtonNC
    Friend WithEvents LabelNC1 As Global.Controls.LabelNC
    Friend WithEvents PanelNC3 As Global.Controls.PanelNC
    Friend WithEvents Spin_MidSkip As Global.Controls.SpinBoxNC
    Friend WithEvents Radio_MidSkipCount As Global.Controls.RadioButtonNC
    Friend WithEvents Radio_MidSkipAuto As Global.Controls.RadioButtonNC
    Friend WithEvents LabelNC2 As Global.Controls.LabelNC
    Friend WithEvents Radio_UseMidpoints As Global.Controls.RadioButtonNC
    Friend WithEvents PanelNC7 As Global.Controls.PanelNC
    Friend WithEvents RichTextBox_Notes As System.Windows.Forms.RichTextBox
End Class
End Namespace
