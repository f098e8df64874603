Imports Controls

Namespace PASS_2010
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public NotInheritable Class TicksScaleNumberFrm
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
        Me.FormBackPanel = New PanelFormBack()
        Me.SplitContainer = New System.Windows.Forms.SplitContainer()
        Me.BlueBorderPanel = New PanelBlueBorder()
        Me.ScrollPanel = New PanelNC()
        Me.ScrollHostPanel = New PanelNC()
        Me.MinorPanel = New PanelNC()
        Me.ExtendMinorTicksCheck = New CheckBoxNC()
        Me.MinorCountSpin = New SpinBoxNC()
        Me.MinorListTextBox = New TextBoxNC()
        Me.MinorHeading = New HeadingUnderline()
        Me.MinorAutoRadio = New RadioButtonNC()
        Me.MinorCountRadio = New RadioButtonNC()
        Me.MinorListRadio = New RadioButtonNC()
        Me.MajorPanel = New PanelNC()
        Me.RefPointPanel = New PanelNC()
        Me.MinRefLabel = New LabelNC()
        Me.MaxRefLabel = New LabelNC()
        Me.MinRefTextBox = New TextBoxNC()
        Me.MaxRefTextBox = New TextBoxNC()
        Me.MajorUnitCombo = New ComboBoxNC()
        Me.MajorCountSpin = New SpinBoxNC()
        Me.MajorIntervalCombo = New ComboBoxNC()
        Me.MajorListTextBox = New TextBoxNC()
        Me.MajorHeading = New HeadingUnderline()
        Me.MajorAutoRadio = New RadioButtonNC()
        Me.MajorCountRadio = New RadioButtonNC()
        Me.MajorIntervalRadio = New RadioButtonNC()
        Me.MajorListRadio = New RadioButtonNC()
        Me.SideBorderPanel = New PanelBlueBorder()
        Me.SideContentPanel = New PanelNC()
        Me.NotesTextBox = New System.Windows.Forms.RichTextBox()
        Me.BottomPanel = New PanelNC()
        Me.OkButton = New ButtonNC()
        Me.CancelButton = New ButtonNC()
        Me.FormBackPanel.SuspendLayout()
        Me.SplitContainer.Panel1.SuspendLayout()
        Me.SplitContainer.Panel2.SuspendLayout()
        Me.SplitContainer.SuspendLayout()
        Me.BlueBorderPanel.SuspendLayout()
        Me.ScrollPanel.SuspendLayout()
        Me.ScrollHostPanel.SuspendLayout()
        Me.MinorPanel.SuspendLayout()
        CType(Me.MinorCountSpin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MajorPanel.SuspendLayout()
        Me.RefPointPanel.SuspendLayout()
        CType(Me.MajorCountSpin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SideBorderPanel.SuspendLayout()
        Me.SideContentPanel.SuspendLayout()
        Me.BottomPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'FormBackPanel
        '
        Me.FormBackPanel.Controls.Add(Me.SplitContainer)
        Me.FormBackPanel.Controls.Add(Me.BottomPanel)
        Me.FormBackPanel.Location = New System.Drawing.Point(0, 0)
        Me.FormBackPanel.Name = "PanelFormBack1"
        Me.FormBackPanel.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.FormBackPanel.Size = New System.Drawing.Size(672, 497)
        Me.FormBackPanel.TabIndex = 270
        '
        'SplitContainer
        '
        Me.SplitContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer.IsSplitterFixed = True
        Me.SplitContainer.Location = New System.Drawing.Point(5, 5)
        Me.SplitContainer.Name = "SplitContainer1"
        '
        'SplitContainer.Panel1
        '
        Me.SplitContainer.Panel1.AutoScroll = True
        Me.SplitContainer.Panel1.Controls.Add(Me.BlueBorderPanel)
        Me.SplitContainer.Panel1MinSize = 0
        '
        'SplitContainer.Panel2
        '
        Me.SplitContainer.Panel2.Controls.Add(Me.SideBorderPanel)
        Me.SplitContainer.Panel2MinSize = 0
        Me.SplitContainer.Size = New System.Drawing.Size(662, 447)
        Me.SplitContainer.SplitterDistance = 453
        Me.SplitContainer.SplitterWidth = 5
        Me.SplitContainer.TabIndex = 0
        '
        'BlueBorderPanel
        '
        Me.BlueBorderPanel.Controls.Add(Me.ScrollPanel)
        Me.BlueBorderPanel.Location = New System.Drawing.Point(0, 0)
        Me.BlueBorderPanel.Name = "PanelBlueBorder1"
        Me.BlueBorderPanel.Padding = New System.Windows.Forms.Padding(1)
        Me.BlueBorderPanel.Size = New System.Drawing.Size(453, 447)
        Me.BlueBorderPanel.TabIndex = 1
        '
        'ScrollPanel
        '
        Me.ScrollPanel.AutoScroll = True
        Me.ScrollPanel.BackColor = System.Drawing.Color.White
        Me.ScrollPanel.Controls.Add(Me.ScrollHostPanel)
        Me.ScrollPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ScrollPanel.Location = New System.Drawing.Point(1, 1)
        Me.ScrollPanel.Name = "PanelNC5"
        Me.ScrollPanel.Size = New System.Drawing.Size(451, 445)
        Me.ScrollPanel.TabIndex = 1
        '
        'ScrollHostPanel
        '
        Me.ScrollHostPanel.AutoScroll = True
        Me.ScrollHostPanel.Controls.Add(Me.MinorPanel)
        Me.ScrollHostPanel.Controls.Add(Me.MajorPanel)
        Me.ScrollHostPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ScrollHostPanel.Location = New System.Drawing.Point(0, 0)
        Me.ScrollHostPanel.Name = "PanelNC6"
        Me.ScrollHostPanel.Size = New System.Drawing.Size(451, 445)
        Me.ScrollHostPanel.TabIndex = 1
        '
        'MinorPanel
        '
        Me.MinorPanel.Controls.Add(Me.ExtendMinorTicksCheck)
        Me.MinorPanel.Controls.Add(Me.MinorCountSpin)
        Me.MinorPanel.Controls.Add(Me.MinorListTextBox)
        Me.MinorPanel.Controls.Add(Me.MinorHeading)
        Me.MinorPanel.Controls.Add(Me.MinorAutoRadio)
        Me.MinorPanel.Controls.Add(Me.MinorCountRadio)
        Me.MinorPanel.Controls.Add(Me.MinorListRadio)
        Me.MinorPanel.Location = New System.Drawing.Point(10, 240)
        Me.MinorPanel.Name = "PanelNC116"
        Me.MinorPanel.Size = New System.Drawing.Size(417, 179)
        Me.MinorPanel.TabIndex = 2
        '
        'ExtendMinorTicksCheck
        '
        Me.ExtendMinorTicksCheck.AutoSize = True
        Me.ExtendMinorTicksCheck.Location = New System.Drawing.Point(10, 149)
        Me.ExtendMinorTicksCheck.Margin = New System.Windows.Forms.Padding(5)
        Me.ExtendMinorTicksCheck.Name = "Check_ExtendTicks"
        Me.ExtendMinorTicksCheck.Size = New System.Drawing.Size(246, 20)
        Me.ExtendMinorTicksCheck.TabIndex = 6
        Me.ExtendMinorTicksCheck.Tag = "Extend minor ticks to attach to existing specified values?"
        Me.ExtendMinorTicksCheck.Text = "Extend minor ticks to attach to values?"
        Me.ExtendMinorTicksCheck.UseVisualStyleBackColor = True
        '
        'MinorCountSpin
        '
        Me.MinorCountSpin.Location = New System.Drawing.Point(94, 62)
        Me.MinorCountSpin.Margin = New System.Windows.Forms.Padding(5)
        Me.MinorCountSpin.Maximum = New Decimal(New Integer() {500, 0, 0, 0})
        Me.MinorCountSpin.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.MinorCountSpin.Name = "Spin_MinorCount"
        Me.MinorCountSpin.Size = New System.Drawing.Size(47, 24)
        Me.MinorCountSpin.TabIndex = 4
        Me.MinorCountSpin.Tag = "giv the minor ticks"
        Me.MinorCountSpin.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'MinorListTextBox
        '
        Me.MinorListTextBox.Location = New System.Drawing.Point(68, 95)
        Me.MinorListTextBox.Margin = New System.Windows.Forms.Padding(5)
        Me.MinorListTextBox.Multiline = True
        Me.MinorListTextBox.Name = "TextBox_MinorList"
        Me.MinorListTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.MinorListTextBox.Size = New System.Drawing.Size(336, 42)
        Me.MinorListTextBox.TabIndex = 5
        Me.MinorListTextBox.Tag = "Enter the minor tick locations in scale data units, dot separated if more than o" & _
            "ne"
        '
        'MinorHeading
        '
        Me.MinorHeading.Dock = System.Windows.Forms.DockStyle.Top
        Me.MinorHeading.LabelText = "Auto"
        Me.MinorHeading.Location = New System.Drawing.Point(0, 0)
        Me.MinorHeading.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.MinorHeading.Name = "HeadingUnderline49"
        Me.MinorHeading.Size = New System.Drawing.Size(417, 21)
        Me.MinorHeading.TabIndex = 0
        '
        'MinorAutoRadio
        '
        Me.MinorAutoRadio.AutoSize = True
        Me.MinorAutoRadio.Location = New System.Drawing.Point(10, 29)
        Me.MinorAutoRadio.Margin = New System.Windows.Forms.Padding(5)
        Me.MinorAutoRadio.Name = "Radio_AutoHm"
        Me.MinorAutoRadio.Size = New System.Drawing.Size(55, 20)
        Me.MinorAutoRadio.TabIndex = 1
        Me.MinorAutoRadio.TabStop = True
        Me.MinorAutoRadio.Tag = "Minor Tick Interval, use auto"
        Me.MinorAutoRadio.Text = "Auto"
        Me.MinorAutoRadio.UseVisualStyleBackColor = True
        '
        'MinorCountRadio
        '
        Me.MinorCountRadio.AutoSize = True
        Me.MinorCountRadio.Location = New System.Drawing.Point(10, 62)
        Me.MinorCountRadio.Margin = New System.Windows.Forms.Padding(5)
        Me.MinorCountRadio.Name = "Radio_CountHm"
        Me.MinorCountRadio.Size = New System.Drawing.Size(79, 20)
        Me.MinorCountRadio.TabIndex = 2
        Me.MinorCountRadio.TabStop = True
        Me.MinorCountRadio.Tag = "Minor Tick Interval, Count"
        Me.MinorCountRadio.Text = "Count"
        Me.MinorCountRadio.UseVisualStyleBackColor = True
        '
        'MinorListRadio
        '
        Me.MinorListRadio.AutoSize = True
        Me.MinorListRadio.Location = New System.Drawing.Point(10, 96)
        Me.MinorListRadio.Margin = New System.Windows.Forms.Padding(5)
        Me.MinorListRadio.Name = "Radio_ListHm"
        Me.MinorListRadio.Size = New System.Drawing.Size(53, 20)
        Me.MinorListRadio.TabIndex = 3
        Me.MinorListRadio.TabStop = True
        Me.MinorListRadio.Tag = "Minor Tick Interval, List"
        Me.MinorListRadio.Text = "List"
        Me.MinorListRadio.UseVisualStyleBackColor = True
        '
        'MajorPanel
        '
        Me.MajorPanel.Controls.Add(Me.RefPointPanel)
        Me.MajorPanel.Controls.Add(Me.MajorUnitCombo)
        Me.MajorPanel.Controls.Add(Me.MajorCountSpin)
        Me.MajorPanel.Controls.Add(Me.MajorIntervalCombo)
        Me.MajorPanel.Controls.Add(Me.MajorListTextBox)
        Me.MajorPanel.Controls.Add(Me.MajorHeading)
        Me.MajorPanel.Controls.Add(Me.MajorAutoRadio)
        Me.MajorPanel.Controls.Add(Me.MajorCountRadio)
        Me.MajorPanel.Controls.Add(Me.MajorIntervalRadio)
        Me.MajorPanel.Controls.Add(Me.MajorListRadio)
        Me.MajorPanel.Location = New System.Drawing.Point(10, 10)
        Me.MajorPanel.Name = "PanelNC29"
        Me.MajorPanel.Size = New System.Drawing.Size(417, 230)
        Me.MajorPanel.TabIndex = 1
        Me.MajorPanel.Tag = ""
        '
        'RefPointPanel
        '
        Me.RefPointPanel.Controls.Add(Me.MinRefLabel)
        Me.RefPointPanel.Controls.Add(Me.MaxRefLabel)
        Me.RefPointPanel.Controls.Add(Me.MinRefTextBox)
        Me.RefPointPanel.Controls.Add(Me.MaxRefTextBox)
        Me.RefPointPanel.Location = New System.Drawing.Point(26, 188)
        Me.RefPointPanel.Name = "PanelNC71"
        Me.RefPointPanel.Size = New System.Drawing.Size(361, 26)
        Me.RefPointPanel.TabIndex = 9
        '
        'MinRefLabel
        '
        Me.MinRefLabel.AutoSize = True
        Me.MinRefLabel.Location = New System.Drawing.Point(3, 3)
        Me.MinRefLabel.Margin = New System.Windows.Forms.Padding(5)
        Me.MinRefLabel.Name = "LabelNC19"
        Me.MinRefLabel.Size = New System.Drawing.Size(33, 16)
        Me.MinRefLabel.TabIndex = 1
        Me.MinRefLabel.Text = "Min: "
        '
        'MaxRefLabel
        '
        Me.MaxRefLabel.AutoSize = True
        Me.MaxRefLabel.Location = New System.Drawing.Point(172, 3)
        Me.MaxRefLabel.Margin = New System.Windows.Forms.Padding(5)
        Me.MaxRefLabel.Name = "LabelNC20"
        Me.MaxRefLabel.Size = New System.Drawing.Size(36, 16)
        Me.MaxRefLabel.TabIndex = 3
        Me.MaxRefLabel.Text = "Max: "
        '
        'MinRefTextBox
        '
        Me.MinRefTextBox.Location = New System.Drawing.Point(42, 0)
        Me.MinRefTextBox.Margin = New System.Windows.Forms.Padding(5)
        Me.MinRefTextBox.Name = "TextBox_MinRefPt"
        Me.MinRefTextBox.Size = New System.Drawing.Size(101, 24)
        Me.MinRefTextBox.TabIndex = 2
        Me.MinRefTextBox.Tag = "set the min value of the scale in scale data units"
        '
        'MaxRefTextBox
        '
        Me.MaxRefTextBox.Location = New System.Drawing.Point(218, 0)
        Me.MaxRefTextBox.Margin = New System.Windows.Forms.Padding(5)
        Me.MaxRefTextBox.Name = "TextBox_MaxRefPt"
        Me.MaxRefTextBox.Size = New System.Drawing.Size(101, 24)
        Me.MaxRefTextBox.TabIndex = 4
        Me.MaxRefTextBox.Tag = "set the max value of the scale in scale data units"
        '
        'MajorUnitCombo
        '
        Me.MajorUnitCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MajorUnitCombo.FormattingEnabled = True
        Me.MajorUnitCombo.Items.AddRange(New Object() {"Milliseconds", "Seconds"})
        Me.MajorUnitCombo.Location = New System.Drawing.Point(201, 95)
        Me.MajorUnitCombo.Margin = New System.Windows.Forms.Padding(5, 5, 0, 5)
        Me.MajorUnitCombo.Name = "DropDown_MajIntervalType"
        Me.MajorUnitCombo.Size = New System.Drawing.Size(203, 24)
        Me.MajorUnitCombo.TabIndex = 7
        Me.MajorUnitCombo.Tag = "Need help with this one! call Jordan if you will"
        '
        'MajorCountSpin
        '
        Me.MajorCountSpin.Location = New System.Drawing.Point(94, 62)
        Me.MajorCountSpin.Margin = New System.Windows.Forms.Padding(5)
        Me.MajorCountSpin.Maximum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.MajorCountSpin.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.MajorCountSpin.Name = "Spin_MajorCount"
        Me.MajorCountSpin.Size = New System.Drawing.Size(47, 24)
        Me.MajorCountSpin.TabIndex = 5
        Me.MajorCountSpin.Tag = "give the major ticks"
        Me.MajorCountSpin.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'MajorIntervalCombo
        '
        Me.MajorIntervalCombo.FormattingEnabled = True
        Me.MajorIntervalCombo.Items.AddRange(New Object() {"Years", "Months", "YTDs", "QTDs", "MTDs", "MTWs", "Days", "DTDs", "Hours", "HTDs", "Minutes", "Milisecs", "MTWs"})
        Me.MajorIntervalCombo.Location = New System.Drawing.Point(93, 95)
        Me.MajorIntervalCombo.Margin = New System.Windows.Forms.Padding(5)
        Me.MajorIntervalCombo.Name = "Combo_MajorInterval"
        Me.MajorIntervalCombo.Size = New System.Drawing.Size(98, 24)
        Me.MajorIntervalCombo.TabIndex = 6
        Me.MajorIntervalCombo.Tag = "set the major ticks interval here, keep in mind that only the right quantities(ei" & _
            "ther secs or msecs) will be given according to the axis selected."
        '
        'MajorListTextBox
        '
        Me.MajorListTextBox.Location = New System.Drawing.Point(68, 129)
        Me.MajorListTextBox.Margin = New System.Windows.Forms.Padding(5)
        Me.MajorListTextBox.Multiline = True
        Me.MajorListTextBox.Name = "TextBox_MajorList"
        Me.MajorListTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.MajorListTextBox.Size = New System.Drawing.Size(336, 42)
        Me.MajorListTextBox.TabIndex = 8
        Me.MajorListTextBox.Tag = "Enter the major tick locations in scale data units, dot separated if more than on" & _
            "e"
        Me.MajorListTextBox.Text = ""
        '
        'MajorHeading
        '
        Me.MajorHeading.Dock = System.Windows.Forms.DockStyle.Top
        Me.MajorHeading.LabelText = "Auto"
        Me.MajorHeading.Location = New System.Drawing.Point(0, 0)
        Me.MajorHeading.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.MajorHeading.Name = "HeadingUnderline13"
        Me.MajorHeading.Size = New System.Drawing.Size(417, 21)
        Me.MajorHeading.TabIndex = 0
        '
        'MajorAutoRadio
        '
        Me.MajorAutoRadio.AutoSize = True
        Me.MajorAutoRadio.Location = New System.Drawing.Point(10, 130)
        Me.MajorAutoRadio.Margin = New System.Windows.Forms.Padding(5)
        Me.MajorAutoRadio.Name = "Radio_ListH"
        Me.MajorAutoRadio.Size = New System.Drawing.Size(53, 20)
        Me.MajorAutoRadio.TabIndex = 4
        Me.MajorAutoRadio.TabStop = True
        Me.MajorAutoRadio.Tag = "Major Tick Interval, List"
        Me.MajorAutoRadio.Text = "List"
        Me.MajorAutoRadio.UseVisualStyleBackColor = True
        '
        'MajorCountRadio
        '
        Me.MajorCountRadio.AutoSize = True
        Me.MajorCountRadio.Location = New System.Drawing.Point(10, 29)
        Me.MajorCountRadio.Margin = New System.Windows.Forms.Padding(5)
        Me.MajorCountRadio.Name = "Radio_AutoH"
        Me.MajorCountRadio.Size = New System.Drawing.Size(55, 20)
        Me.MajorCountRadio.TabIndex = 1
        Me.MajorCountRadio.TabStop = True
        Me.MajorCountRadio.Tag = "Major Tick Interval, use auto"
        Me.MajorCountRadio.Text = "Auto"
        Me.MajorCountRadio.UseVisualStyleBackColor = True
        '
        'MajorIntervalRadio
        '
        Me.MajorIntervalRadio.AutoSize = True
        Me.MajorIntervalRadio.Location = New System.Drawing.Point(10, 96)
        Me.MajorIntervalRadio.Margin = New System.Windows.Forms.Padding(5)
        Me.MajorIntervalRadio.Name = "Radio_IntervalH"
        Me.MajorIntervalRadio.Size = New System.Drawing.Size(77, 20)
        Me.MajorIntervalRadio.TabIndex = 3
        Me.MajorIntervalRadio.TabStop = True
        Me.MajorIntervalRadio.Tag = "Major Tick Interval, Interval"
        Me.MajorIntervalRadio.Text = "Interval"
        Me.MajorIntervalRadio.UseVisualStyleBackColor = True
        '
        'MajorListRadio
        '
        Me.MajorListRadio.AutoSize = True
        Me.MajorListRadio.Location = New System.Drawing.Point(10, 62)
        Me.MajorListRadio.Margin = New System.Windows.Forms.Padding(5)
        Me.MajorListRadio.Name = "Radio_CountH"
        Me.MajorListRadio.Size = New System.Drawing.Size(79, 20)
        Me.MajorListRadio.TabIndex = 2
        Me.MajorListRadio.TabStop = True
        Me.MajorListRadio.Tag = "Minor Tick Interval, Count"
        Me.MajorListRadio.Text = "Count"
        Me.MajorListRadio.UseVisualStyleBackColor = True
        '
        'SideBorderPanel
        '
        Me.SideBorderPanel.Controls.Add(Me.SideContentPanel)
        Me.SideBorderPanel.Location = New System.Drawing.Point(0, 0)
        Me.SideBorderPanel.Name = "PanelBlueBorder3"
        Me.SideBorderPanel.Padding = New System.Windows.Forms.Padding(1)
        Me.SideBorderPanel.Size = New System.Drawing.Size(204, 447)
        Me.SideBorderPanel.TabIndex = 4
        '
        'SideContentPanel
        '
        Me.SideContentPanel.BackColor = System.Drawing.Color.FromArgb(251, 251, 251)
        Me.SideContentPanel.Controls.Add(Me.NotesTextBox)
        Me.SideContentPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SideContentPanel.Location = New System.Drawing.Point(1, 1)
        Me.SideContentPanel.Name = "PanelNC7"
        Me.SideContentPanel.Padding = New System.Windows.Forms.Padding(5)
        Me.SideContentPanel.Size = New System.Drawing.Size(202, 445)
        Me.SideContentPanel.TabIndex = 7
        '
        'NotesTextBox
        '
        Me.NotesTextBox.BackColor = System.Drawing.Color.FromArgb(251, 251, 251)
        Me.NotesTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.NotesTextBox.DetectUrls = False
        Me.NotesTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NotesTextBox.Location = New System.Drawing.Point(5, 5)
        Me.NotesTextBox.Name = "RichTextBox_Notes"
        Me.NotesTextBox.ReadOnly = True
        Me.NotesTextBox.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.NotesTextBox.Size = New System.Drawing.Size(192, 435)
        Me.NotesTextBox.TabIndex = 0
        Me.NotesTextBox.TabStop = False
        Me.NotesTextBox.Text = ""
        '
        'BottomPanel
        '
        Me.BottomPanel.Controls.Add(Me.OkButton)
        Me.BottomPanel.Controls.Add(Me.CancelButton)
        Me.BottomPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomPanel.Location = New System.Drawing.Point(5, 452)
        Me.BottomPanel.Name = "PanelNC1"
        Me.BottomPanel.Size = New System.Drawing.Size(662, 45)
        Me.BottomPanel.TabIndex = 1
        '
        'OkButton
        '
        Me.OkButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OkButton.Location = New System.Drawing.Point(457, 5)
        Me.OkButton.Margin = New System.Windows.Forms.Padding(5)
        Me.OkButton.Name = "OkBtn"
        Me.OkButton.Size = New System.Drawing.Size(100, 35)
        Me.OkButton.TabIndex = 1
        Me.OkButton.Text = "&OK"
        Me.OkButton.UseVisualStyleBackColor = True
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.Location = New System.Drawing.Point(562, 5)
        Me.CancelButton.Margin = New System.Windows.Forms.Padding(5)
        Me.CancelButton.Name = "CancelBtn"
        Me.CancelButton.Size = New System.Drawing.Size(100, 35)
        Me.CancelButton.TabIndex = 2
        Me.CancelButton.Text = "&Cancel"
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'TicksScaleNumberFrm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(672, 497)
        Me.Controls.Add(Me.FormBackPanel)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TicksScaleNumberFrm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "TicksScaleNumberFrm"
        Me.FormBackPanel.ResumeLayout(False)
        Me.SplitContainer.Panel1.ResumeLayout(False)
        Me.SplitContainer.Panel2.ResumeLayout(False)
        Me.SplitContainer.ResumeLayout(False)
        Me.BlueBorderPanel.ResumeLayout(False)
        Me.ScrollPanel.ResumeLayout(False)
        Me.ScrollHostPanel.ResumeLayout(False)
        Me.MinorPanel.ResumeLayout(False)
        Me.MinorPanel.PerformLayout()
        CType(Me.MinorCountSpin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MajorPanel.ResumeLayout(False)
        Me.MajorPanel.PerformLayout()
        Me.RefPointPanel.ResumeLayout(False)
        Me.RefPointPanel.PerformLayout()
        CType(Me.MajorCountSpin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SideBorderPanel.ResumeLayout(False)
        Me.SideContentPanel.ResumeLayout(False)
        Me.BottomPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FormBackPanel As PanelFormBack
    Friend WithEvents BlueBorderPanel As PanelBlueBorder
    Friend WithEvents ScrollPanel As PanelNC
    Friend WithEvents ScrollHostPanel As PanelNC
    Friend WithEvents BottomPanel As PanelNC
    Friend WithEvents OkButton As ButtonNC
    Friend Shadows WithEvents CancelButton As ButtonNC
    Friend WithEvents MinorPanel As PanelNC
    Friend WithEvents ExtendMinorTicksCheck As CheckBoxNC
    Friend WithEvents MinorCountSpin As SpinBoxNC
    Friend WithEvents MinorListTextBox As TextBoxNC
    Friend WithEvents MinorHeading As HeadingUnderline
    Friend WithEvents MinorAutoRadio As RadioButtonNC
    Friend WithEvents MinorCountRadio As RadioButtonNC
    Friend WithEvents MinorListRadio As RadioButtonNC
    Friend WithEvents MajorPanel As PanelNC
    Friend WithEvents RefPointPanel As PanelNC
    Friend WithEvents MinRefLabel As LabelNC
    Friend WithEvents MaxRefLabel As LabelNC
    Friend WithEvents MinRefTextBox As TextBoxNC
    Friend WithEvents MaxRefTextBox As TextBoxNC
    Friend WithEvents MajorUnitCombo As ComboBoxNC
    Friend WithEvents MajorCountSpin As SpinBoxNC
    Friend WithEvents MajorIntervalCombo As ComboBoxNC
    Friend WithEvents MajorListTextBox As TextBoxNC
    Friend WithEvents MajorHeading As HeadingUnderline
    Friend WithEvents MajorAutoRadio As RadioButtonNC
    Friend WithEvents MajorCountRadio As RadioButtonNC
    Friend WithEvents MajorIntervalRadio As RadioButtonNC
    Friend WithEvents MajorListRadio As RadioButtonNC
    Friend WithEvents SplitContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents SideBorderPanel As PanelBlueBorder
    Friend WithEvents SideContentPanel As PanelNC
    Friend WithEvents NotesTextBox As System.Windows.Forms.RichTextBox
End Class
End Namespace
