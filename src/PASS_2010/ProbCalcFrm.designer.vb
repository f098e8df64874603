Namespace PASS_2010
Partial Class ProbCalcFrm
  Inherits System.Windows.Forms.Form

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ProbCalcFrm))
    Me.BackPanel = New Global.Controls.PanelFormBack
    Me.PanelNC1 = New Global.Controls.PanelNC
    Me.PanelNC2 = New Global.Controls.PanelNC
    Me.BorderPanel = New Global.Controls.PanelBlueBorder
    Me.SidePanel = New Global.Controls.PanelNC
    Me.PanelHeadingUnderlineTop1 = New Global.Controls.PanelHeadingUnderlineTop
    Me.PanelNC4 = New Global.Controls.PanelNC
    Me.LabelNC1 = New Global.Controls.LabelNC
    Me.CaptionLabel = New Global.Controls.LabelNC
    Me.InputTextBox = New Global.Controls.TextBoxNC
    Me.ValueTextBox = New Global.Controls.TextBoxNC
    Me.NameTextBox = New Global.Controls.TextBoxNC
    Me.DescriptionTextBox = New Global.Controls.TextBoxNC
    Me.ResultLabel = New Global.Controls.LabelNC
    Me.TitleLabel = New Global.Controls.LabelNC
    Me.UnitLabel = New Global.Controls.LabelNC
    Me.FooterPanel = New Global.Controls.PanelNC
    Me.SecondaryBorderPanel = New Global.Controls.PanelBlueBorder
    Me.InfoPanel = New Global.Controls.PanelNC
    Me.PanelHeadingUnderlineTop2 = New Global.Controls.PanelHeadingUnderlineTop
    Me.PanelNC7 = New Global.Controls.PanelNC
    Me.LabelNC6 = New Global.Controls.LabelNC
    Me.LabelNC7 = New Global.Controls.LabelNC
    Me.TextBoxNC5 = New Global.Controls.TextBoxNC
    Me.TextBoxNC6 = New Global.Controls.TextBoxNC
    Me.LabelNC8 = New Global.Controls.LabelNC
    Me.PanelNC8 = New Global.Controls.PanelNC
    Me.LabelNC9 = New Global.Controls.LabelNC
    Me.TextBoxNC7 = New Global.Controls.TextBoxNC
    Me.LabelNC10 = New Global.Controls.LabelNC
    Me.LabelNC11 = New Global.Controls.LabelNC
    Me.TextBoxNC8 = New Global.Controls.TextBoxNC
    Me.TextBoxNC9 = New Global.Controls.TextBoxNC
    Me.LabelNC12 = New Global.Controls.LabelNC
    Me.LabelNC13 = New Global.Controls.LabelNC
    Me.TextBoxNC10 = New Global.Controls.TextBoxNC
    Me.TopPanel = New Global.Controls.PanelNC
    Me.FooterBorderPanel = New Global.Controls.PanelBlueBorder
    Me.BottomPanel = New Global.Controls.PanelNC
    Me.SubHeadingPanel = New Global.Controls.PanelHeadingUnderlineTop
    Me.RadioButtonNC16 = New Global.Controls.RadioButtonNC
    Me.RadioButtonNC15 = New Global.Controls.RadioButtonNC
    Me.HeaderPanel = New Global.Controls.PanelNC
    Me.AccentBorderPanel = New Global.Controls.PanelBlueBorder
    Me.MainPanel = New Global.Controls.PanelNC
    Me.HeadingPanel = New Global.Controls.PanelHeadingUnderlineTop
    Me.SubtitleLabel = New Global.Controls.LabelNC
    Me.RadioOption8 = New Global.Controls.RadioButtonNC
    Me.RadioOption1 = New Global.Controls.RadioButtonNC
    Me.RadioOption7 = New Global.Controls.RadioButtonNC
    Me.StatusLabel = New Global.Controls.LabelNC
    Me.RadioOption6 = New Global.Controls.RadioButtonNC
    Me.RadioOption2 = New Global.Controls.RadioButtonNC
    Me.RadioOption13 = New Global.Controls.RadioButtonNC
    Me.RadioOption16 = New Global.Controls.RadioButtonNC
    Me.RadioOption3 = New Global.Controls.RadioButtonNC
    Me.RadioOption9 = New Global.Controls.RadioButtonNC
    Me.RadioOption5 = New Global.Controls.RadioButtonNC
    Me.RadioOption15 = New Global.Controls.RadioButtonNC
    Me.RadioOption11 = New Global.Controls.RadioButtonNC
    Me.RadioOption4 = New Global.Controls.RadioButtonNC
    Me.RadioOption12 = New Global.Controls.RadioButtonNC
    Me.RadioOption14 = New Global.Controls.RadioButtonNC
    Me.RadioOption10 = New Global.Controls.RadioButtonNC
    Me.ContentPanel = New Global.Controls.PanelNC
    Me.OrangeButton = New Global.Controls.ButtonOrange
    Me.ActionButton = New Global.Controls.ButtonNC
    Me.PanelNC14 = New Global.Controls.PanelNC
    Me.ButtonOrange_HelpPDF = New Global.Controls.ButtonOrange
    Me.ButtonOrange_Help = New Global.Controls.ButtonOrange
    Me.ToolTipNC1 = New Global.Controls.ToolTipNC
    Me.BackPanel.SuspendLayout()
    Me.PanelNC1.SuspendLayout()
    Me.PanelNC2.SuspendLayout()
    Me.BorderPanel.SuspendLayout()
    Me.SidePanel.SuspendLayout()
    Me.PanelHeadingUnderlineTop1.SuspendLayout()
    Me.PanelNC4.SuspendLayout()
    Me.SecondaryBorderPanel.SuspendLayout()
    Me.InfoPanel.SuspendLayout()
    Me.PanelHeadingUnderlineTop2.SuspendLayout()
    Me.PanelNC7.SuspendLayout()
    Me.PanelNC8.SuspendLayout()
    Me.FooterBorderPanel.SuspendLayout()
    Me.BottomPanel.SuspendLayout()
    Me.SubHeadingPanel.SuspendLayout()
    Me.AccentBorderPanel.SuspendLayout()
    Me.MainPanel.SuspendLayout()
    Me.HeadingPanel.SuspendLayout()
    Me.ContentPanel.SuspendLayout()
    Me.PanelNC14.SuspendLayout()
    Me.SuspendLayout()
    '
    'BackPanel
    '
    Me.BackPanel.Controls.Add(Me.PanelNC1)
    Me.BackPanel.Controls.Add(Me.ContentPanel)
    Me.BackPanel.Controls.Add(Me.PanelNC14)
    Me.BackPanel.Location = New System.Drawing.Point(0, 0)
    Me.BackPanel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.BackPanel.Name = "PanelFormBack"
    Me.BackPanel.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
    Me.BackPanel.Size = New System.Drawing.Size(572, 765)
    Me.BackPanel.TabIndex = 0
    '
    'PanelNC1
    '
    Me.PanelNC1.AutoScroll = True
    Me.PanelNC1.Controls.Add(Me.PanelNC2)
    Me.PanelNC1.Dock = System.Windows.Forms.DockStyle.Fill
    Me.PanelNC1.Location = New System.Drawing.Point(5, 28)
    Me.PanelNC1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.PanelNC1.Name = "PanelNC1"
    Me.PanelNC1.Size = New System.Drawing.Size(562, 691)
    Me.PanelNC1.TabIndex = 1
    '
    'PanelNC2
    '
    Me.PanelNC2.Controls.Add(Me.BorderPanel)
    Me.PanelNC2.Controls.Add(Me.FooterPanel)
    Me.PanelNC2.Controls.Add(Me.SecondaryBorderPanel)
    Me.PanelNC2.Controls.Add(Me.TopPanel)
    Me.PanelNC2.Controls.Add(Me.FooterBorderPanel)
    Me.PanelNC2.Controls.Add(Me.HeaderPanel)
    Me.PanelNC2.Controls.Add(Me.AccentBorderPanel)
    Me.PanelNC2.Dock = System.Windows.Forms.DockStyle.Fill
    Me.PanelNC2.Location = New System.Drawing.Point(0, 0)
    Me.PanelNC2.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.PanelNC2.Name = "PanelNC2"
    Me.PanelNC2.Size = New System.Drawing.Size(562, 691)
    Me.PanelNC2.TabIndex = 8
    '
    'BorderPanel
    '
    Me.BorderPanel.Controls.Add(Me.SidePanel)
    Me.BorderPanel.Location = New System.Drawing.Point(283, 250)
    Me.BorderPanel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.BorderPanel.Name = "PanelBlueBorder1"
    Me.BorderPanel.Padding = New System.Windows.Forms.Padding(1)
    Me.BorderPanel.Size = New System.Drawing.Size(279, 441)
    Me.BorderPanel.TabIndex = 4
    '
    'SidePanel
    '
    Me.SidePanel.BackColor = System.Drawing.Color.White
    Me.SidePanel.Controls.Add(Me.PanelHeadingUnderlineTop1)
    Me.SidePanel.Dock = System.Windows.Forms.DockStyle.Fill
    Me.SidePanel.Location = New System.Drawing.Point(1, 1)
    Me.SidePanel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.SidePanel.Name = "PanelNC3"
    Me.SidePanel.Padding = New System.Windows.Forms.Padding(11, 10, 11, 10)
    Me.SidePanel.Size = New System.Drawing.Size(277, 439)
    Me.SidePanel.TabIndex = 0
    '
    'PanelHeadingUnderlineTop1
    '
    Me.PanelHeadingUnderlineTop1.Controls.Add(Me.PanelNC4)
    Me.PanelHeadingUnderlineTop1.Dock = System.Windows.Forms.DockStyle.Fill
    Me.PanelHeadingUnderlineTop1.LabelText = "Option"
    Me.PanelHeadingUnderlineTop1.Location = New System.Drawing.Point(11, 10)
    Me.PanelHeadingUnderlineTop1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.PanelHeadingUnderlineTop1.Name = "PanelHeadingUnderlineTop1"
    Me.PanelHeadingUnderlineTop1.Padding = New System.Windows.Forms.Padding(0, 10, 0, 0)
    Me.PanelHeadingUnderlineTop1.Size = New System.Drawing.Size(255, 419)
    Me.PanelHeadingUnderlineTop1.TabIndex = 17
    '
    'PanelNC4
    '
    Me.PanelNC4.AutoSize = True
    Me.PanelNC4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.PanelNC4.Controls.Add(Me.LabelNC1)
    Me.PanelNC4.Controls.Add(Me.CaptionLabel)
    Me.PanelNC4.Controls.Add(Me.InputTextBox)
    Me.PanelNC4.Controls.Add(Me.ValueTextBox)
    Me.PanelNC4.Controls.Add(Me.NameTextBox)
    Me.PanelNC4.Controls.Add(Me.DescriptionTextBox)
    Me.PanelNC4.Controls.Add(Me.ResultLabel)
    Me.PanelNC4.Controls.Add(Me.TitleLabel)
    Me.PanelNC4.Controls.Add(Me.UnitLabel)
    Me.PanelNC4.Dock = System.Windows.Forms.DockStyle.Top
    Me.PanelNC4.Location = New System.Drawing.Point(1, 29)
    Me.PanelNC4.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.PanelNC4.Name = "PanelNC4"
    Me.PanelNC4.Padding = New System.Windows.Forms.Padding(0, 0, 0, 15)
    Me.PanelNC4.Size = New System.Drawing.Size(253, 239)
    Me.PanelNC4.TabIndex = 1
    '
    'LabelNC1
    '
    Me.LabelNC1.AutoSize = True
    Me.LabelNC1.Font = New System.Drawing.Font("Tahoma", 7.6!, System.Drawing.FontStyle.Bold)
    Me.LabelNC1.Location = New System.Drawing.Point(1, 0)
    Me.LabelNC1.Name = "LabelNC1"
    Me.LabelNC1.Size = New System.Drawing.Size(89, 16)
    Me.LabelNC1.TabIndex = 19
    Me.LabelNC1.Text = "Null Hypothesis"
    '
    'CaptionLabel
    '
    Me.CaptionLabel.AutoSize = True
    Me.CaptionLabel.Location = New System.Drawing.Point(1, 23)
    Me.CaptionLabel.Name = "LabelNC2"
    Me.CaptionLabel.Size = New System.Drawing.Size(90, 16)
    Me.CaptionLabel.TabIndex = 1
    Me.CaptionLabel.Text = "LabelNC2"
    '
    'InputTextBox
    '
    Me.InputTextBox.Cursor = System.Windows.Forms.Cursors.Default
    Me.InputTextBox.Location = New System.Drawing.Point(4, 42)
    Me.InputTextBox.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.InputTextBox.Name = "TextBoxNC1"
    Me.InputTextBox.ReadOnly = True
    Me.InputTextBox.Size = New System.Drawing.Size(240, 24)
    Me.InputTextBox.TabIndex = 2
    Me.InputTextBox.TabStop = False
    '
    'ValueTextBox
    '
    Me.ValueTextBox.Cursor = System.Windows.Forms.Cursors.Default
    Me.ValueTextBox.Location = New System.Drawing.Point(4, 94)
    Me.ValueTextBox.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.ValueTextBox.Name = "TextBoxNC2"
    Me.ValueTextBox.ReadOnly = True
    Me.ValueTextBox.Size = New System.Drawing.Size(240, 24)
    Me.ValueTextBox.TabIndex = 4
    Me.ValueTextBox.TabStop = False
    '
    'NameTextBox
    '
    Me.NameTextBox.Cursor = System.Windows.Forms.Cursors.Default
    Me.NameTextBox.Location = New System.Drawing.Point(4, 198)
    Me.NameTextBox.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.NameTextBox.Name = "TextBoxNC3"
    Me.NameTextBox.ReadOnly = True
    Me.NameTextBox.Size = New System.Drawing.Size(240, 24)
    Me.NameTextBox.TabIndex = 8
    Me.NameTextBox.TabStop = False
    '
    'DescriptionTextBox
    '
    Me.DescriptionTextBox.Cursor = System.Windows.Forms.Cursors.Default
    Me.DescriptionTextBox.Location = New System.Drawing.Point(4, 146)
    Me.DescriptionTextBox.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.DescriptionTextBox.Name = "TextBoxNC4"
    Me.DescriptionTextBox.ReadOnly = True
    Me.DescriptionTextBox.Size = New System.Drawing.Size(240, 24)
    Me.DescriptionTextBox.TabIndex = 6
    Me.DescriptionTextBox.TabStop = False
    '
    'ResultLabel
    '
    Me.ResultLabel.AutoSize = True
    Me.ResultLabel.Location = New System.Drawing.Point(1, 75)
    Me.ResultLabel.Name = "LabelNC3"
    Me.ResultLabel.Size = New System.Drawing.Size(90, 16)
    Me.ResultLabel.TabIndex = 3
    Me.ResultLabel.Text = "LabelNC3"
    '
    'TitleLabel
    '
    Me.TitleLabel.AutoSize = True
    Me.TitleLabel.Location = New System.Drawing.Point(1, 178)
    Me.TitleLabel.Name = "LabelNC4"
    Me.TitleLabel.Size = New System.Drawing.Size(90, 16)
    Me.TitleLabel.TabIndex = 7
    Me.TitleLabel.Text = "LabelNC4"
    '
    'UnitLabel
    '
    Me.UnitLabel.AutoSize = True
    Me.UnitLabel.Location = New System.Drawing.Point(1, 127)
    Me.UnitLabel.Name = "LabelNC5"
    Me.UnitLabel.Size = New System.Drawing.Size(90, 16)
    Me.UnitLabel.TabIndex = 5
    Me.UnitLabel.Text = "LabelNC5"
    '
    'FooterPanel
    '
    Me.FooterPanel.Dock = System.Windows.Forms.DockStyle.Left
    Me.FooterPanel.Location = New System.Drawing.Point(278, 250)
    Me.FooterPanel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.FooterPanel.Name = "PanelNC5"
    Me.FooterPanel.Size = New System.Drawing.Size(5, 441)
    Me.FooterPanel.TabIndex = 2
    '
    'SecondaryBorderPanel
    '
    Me.SecondaryBorderPanel.Controls.Add(Me.InfoPanel)
    Me.SecondaryBorderPanel.Dock = System.Windows.Forms.DockStyle.Left
    Me.SecondaryBorderPanel.Location = New System.Drawing.Point(0, 250)
    Me.SecondaryBorderPanel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.SecondaryBorderPanel.Name = "PanelBlueBorder2"
    Me.SecondaryBorderPanel.Padding = New System.Windows.Forms.Padding(1)
    Me.SecondaryBorderPanel.Size = New System.Drawing.Size(278, 441)
    Me.SecondaryBorderPanel.TabIndex = 3
    '
    'InfoPanel
    '
    Me.InfoPanel.BackColor = System.Drawing.Color.White
    Me.InfoPanel.Controls.Add(Me.PanelHeadingUnderlineTop2)
    Me.InfoPanel.Dock = System.Windows.Forms.DockStyle.Fill
    Me.InfoPanel.Location = New System.Drawing.Point(1, 1)
    Me.InfoPanel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.InfoPanel.Name = "PanelNC6"
    Me.InfoPanel.Padding = New System.Windows.Forms.Padding(11, 10, 11, 10)
    Me.InfoPanel.Size = New System.Drawing.Size(276, 439)
    Me.InfoPanel.TabIndex = 6
    '
    'PanelHeadingUnderlineTop2
    '
    Me.PanelHeadingUnderlineTop2.Controls.Add(Me.PanelNC7)
    Me.PanelHeadingUnderlineTop2.Controls.Add(Me.PanelNC8)
    Me.PanelHeadingUnderlineTop2.Dock = System.Windows.Forms.DockStyle.Fill
    Me.PanelHeadingUnderlineTop2.LabelText = "Association"
    Me.PanelHeadingUnderlineTop2.Location = New System.Drawing.Point(11, 10)
    Me.PanelHeadingUnderlineTop2.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.PanelHeadingUnderlineTop2.Name = "PanelHeadingUnderlineTop2"
    Me.PanelHeadingUnderlineTop2.Padding = New System.Windows.Forms.Padding(0, 10, 0, 0)
    Me.PanelHeadingUnderlineTop2.Size = New System.Drawing.Size(254, 419)
    Me.PanelHeadingUnderlineTop2.TabIndex = 1
    '
    'PanelNC7
    '
    Me.PanelNC7.AutoSize = True
    Me.PanelNC7.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.PanelNC7.Controls.Add(Me.LabelNC6)
    Me.PanelNC7.Controls.Add(Me.LabelNC7)
    Me.PanelNC7.Controls.Add(Me.TextBoxNC5)
    Me.PanelNC7.Controls.Add(Me.TextBoxNC6)
    Me.PanelNC7.Controls.Add(Me.LabelNC8)
    Me.PanelNC7.Dock = System.Windows.Forms.DockStyle.Top
    Me.PanelNC7.Location = New System.Drawing.Point(1, 268)
    Me.PanelNC7.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.PanelNC7.Name = "PanelNC7"
    Me.PanelNC7.Padding = New System.Windows.Forms.Padding(0, 0, 0, 15)
    Me.PanelNC7.Size = New System.Drawing.Size(252, 135)
    Me.PanelNC7.TabIndex = 2
    '
    'LabelNC6
    '
    Me.LabelNC6.AutoSize = True
    Me.LabelNC6.Font = New System.Drawing.Font("Tahoma", 7.6!, System.Drawing.FontStyle.Bold)
    Me.LabelNC6.Location = New System.Drawing.Point(1, 0)
    Me.LabelNC6.Name = "LabelNC6"
    Me.LabelNC6.Size = New System.Drawing.Size(80, 16)
    Me.LabelNC6.TabIndex = 19
    Me.LabelNC6.Text = "Null Hypothesis"
    '
    'LabelNC7
    '
    Me.LabelNC7.AutoSize = True
    Me.LabelNC7.Location = New System.Drawing.Point(1, 23)
    Me.LabelNC7.Name = "LabelNC7"
    Me.LabelNC7.Size = New System.Drawing.Size(81, 16)
    Me.LabelNC7.TabIndex = 1
    Me.LabelNC7.Text = "LabelNC7"
    '
    'TextBoxNC5
    '
    Me.TextBoxNC5.Location = New System.Drawing.Point(4, 94)
    Me.TextBoxNC5.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.TextBoxNC5.Name = "TextBoxNC5"
    Me.TextBoxNC5.Size = New System.Drawing.Size(240, 24)
    Me.TextBoxNC5.TabIndex = 4
    '
    'TextBoxNC6
    '
    Me.TextBoxNC6.Location = New System.Drawing.Point(4, 42)
    Me.TextBoxNC6.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.TextBoxNC6.Name = "TextBoxNC6"
    Me.TextBoxNC6.Size = New System.Drawing.Size(240, 24)
    Me.TextBoxNC6.TabIndex = 2
    '
    'LabelNC8
    '
    Me.LabelNC8.AutoSize = True
    Me.LabelNC8.Location = New System.Drawing.Point(1, 75)
    Me.LabelNC8.Name = "LabelNC8"
    Me.LabelNC8.Size = New System.Drawing.Size(81, 16)
    Me.LabelNC8.TabIndex = 3
    Me.LabelNC8.Text = "LabelNC8"
    '
    'PanelNC8
    '
    Me.PanelNC8.AutoSize = True
    Me.PanelNC8.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.PanelNC8.Controls.Add(Me.LabelNC9)
    Me.PanelNC8.Controls.Add(Me.TextBoxNC7)
    Me.PanelNC8.Controls.Add(Me.LabelNC10)
    Me.PanelNC8.Controls.Add(Me.LabelNC11)
    Me.PanelNC8.Controls.Add(Me.TextBoxNC8)
    Me.PanelNC8.Controls.Add(Me.TextBoxNC9)
    Me.PanelNC8.Controls.Add(Me.LabelNC12)
    Me.PanelNC8.Controls.Add(Me.LabelNC13)
    Me.PanelNC8.Controls.Add(Me.TextBoxNC10)
    Me.PanelNC8.Dock = System.Windows.Forms.DockStyle.Top
    Me.PanelNC8.Location = New System.Drawing.Point(1, 29)
    Me.PanelNC8.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.PanelNC8.Name = "PanelNC8"
    Me.PanelNC8.Padding = New System.Windows.Forms.Padding(0, 0, 0, 15)
    Me.PanelNC8.Size = New System.Drawing.Size(252, 239)
    Me.PanelNC8.TabIndex = 1
    '
    'LabelNC9
    '
    Me.LabelNC9.AutoSize = True
    Me.LabelNC9.Font = New System.Drawing.Font("Tahoma", 7.6!, System.Drawing.FontStyle.Bold)
    Me.LabelNC9.Location = New System.Drawing.Point(1, 0)
    Me.LabelNC9.Name = "LabelNC9"
    Me.LabelNC9.Size = New System.Drawing.Size(106, 16)
    Me.LabelNC9.TabIndex = 19
    Me.LabelNC9.Text = "Parameter Value"
    '
    'TextBoxNC7
    '
    Me.TextBoxNC7.Location = New System.Drawing.Point(4, 42)
    Me.TextBoxNC7.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.TextBoxNC7.Name = "TextBoxNC7"
    Me.TextBoxNC7.Size = New System.Drawing.Size(240, 24)
    Me.TextBoxNC7.TabIndex = 2
    '
    'LabelNC10
    '
    Me.LabelNC10.AutoSize = True
    Me.LabelNC10.Location = New System.Drawing.Point(1, 23)
    Me.LabelNC10.Name = "LabelNC10"
    Me.LabelNC10.Size = New System.Drawing.Size(103, 16)
    Me.LabelNC10.TabIndex = 1
    Me.LabelNC10.Text = "LabelNC10"
    '
    'LabelNC11
    '
    Me.LabelNC11.AutoSize = True
    Me.LabelNC11.Location = New System.Drawing.Point(1, 127)
    Me.LabelNC11.Name = "LabelNC11"
    Me.LabelNC11.Size = New System.Drawing.Size(103, 16)
    Me.LabelNC11.TabIndex = 5
    Me.LabelNC11.Text = "LabelNC11"
    '
    'TextBoxNC8
    '
    Me.TextBoxNC8.Location = New System.Drawing.Point(4, 146)
    Me.TextBoxNC8.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.TextBoxNC8.Name = "TextBoxNC8"
    Me.TextBoxNC8.Size = New System.Drawing.Size(240, 24)
    Me.TextBoxNC8.TabIndex = 6
    '
    'TextBoxNC9
    '
    Me.TextBoxNC9.Location = New System.Drawing.Point(4, 198)
    Me.TextBoxNC9.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.TextBoxNC9.Name = "TextBoxNC9"
    Me.TextBoxNC9.Size = New System.Drawing.Size(240, 24)
    Me.TextBoxNC9.TabIndex = 8
    '
    'LabelNC12
    '
    Me.LabelNC12.AutoSize = True
    Me.LabelNC12.Location = New System.Drawing.Point(1, 178)
    Me.LabelNC12.Name = "LabelNC12"
    Me.LabelNC12.Size = New System.Drawing.Size(103, 16)
    Me.LabelNC12.TabIndex = 7
    Me.LabelNC12.Text = "LabelNC12"
    '
    'LabelNC13
    '
    Me.LabelNC13.AutoSize = True
    Me.LabelNC13.Location = New System.Drawing.Point(1, 75)
    Me.LabelNC13.Name = "LabelNC13"
    Me.LabelNC13.Size = New System.Drawing.Size(103, 16)
    Me.LabelNC13.TabIndex = 3
    Me.LabelNC13.Text = "LabelNC13"
    '
    'TextBoxNC10
    '
    Me.TextBoxNC10.Location = New System.Drawing.Point(4, 94)
    Me.TextBoxNC10.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.TextBoxNC10.Name = "TextBoxNC10"
    Me.TextBoxNC10.Size = New System.Drawing.Size(240, 24)
    Me.TextBoxNC10.TabIndex = 4
    '
    'TopPanel
    '
    Me.TopPanel.Dock = System.Windows.Forms.DockStyle.Top
    Me.TopPanel.Location = New System.Drawing.Point(0, 245)
    Me.TopPanel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.TopPanel.Name = "PanelNC9"
    Me.TopPanel.Size = New System.Drawing.Size(562, 5)
    Me.TopPanel.TabIndex = 7
    '
    'FooterBorderPanel
    '
    Me.FooterBorderPanel.Controls.Add(Me.BottomPanel)
    Me.FooterBorderPanel.Dock = System.Windows.Forms.DockStyle.Top
    Me.FooterBorderPanel.Location = New System.Drawing.Point(0, 172)
    Me.FooterBorderPanel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.FooterBorderPanel.Name = "PanelBlueBorder3"
    Me.FooterBorderPanel.Padding = New System.Windows.Forms.Padding(1)
    Me.FooterBorderPanel.Size = New System.Drawing.Size(562, 73)
    Me.FooterBorderPanel.TabIndex = 2
    '
    'BottomPanel
    '
    Me.BottomPanel.BackColor = System.Drawing.Color.White
    Me.BottomPanel.Controls.Add(Me.SubHeadingPanel)
    Me.BottomPanel.Dock = System.Windows.Forms.DockStyle.Fill
    Me.BottomPanel.Location = New System.Drawing.Point(1, 1)
    Me.BottomPanel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.BottomPanel.Name = "PanelNC10"
    Me.BottomPanel.Padding = New System.Windows.Forms.Padding(11, 10, 11, 10)
    Me.BottomPanel.Size = New System.Drawing.Size(560, 71)
    Me.BottomPanel.TabIndex = 0
    '
    'SubHeadingPanel
    '
    Me.SubHeadingPanel.Controls.Add(Me.RadioButtonNC16)
    Me.SubHeadingPanel.Controls.Add(Me.RadioButtonNC15)
    Me.SubHeadingPanel.Dock = System.Windows.Forms.DockStyle.Fill
    Me.SubHeadingPanel.LabelText = "Notation"
    Me.SubHeadingPanel.Location = New System.Drawing.Point(11, 10)
    Me.SubHeadingPanel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.SubHeadingPanel.Name = "PanelHeadingUnderlineTop3"
    Me.SubHeadingPanel.Padding = New System.Windows.Forms.Padding(0, 0, 0, 15)
    Me.SubHeadingPanel.Size = New System.Drawing.Size(538, 51)
    Me.SubHeadingPanel.TabIndex = 5
    '
    'RadioButtonNC16
    '
    Me.RadioButtonNC16.AutoSize = True
    Me.RadioButtonNC16.Location = New System.Drawing.Point(9, 27)
    Me.RadioButtonNC16.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.RadioButtonNC16.Name = "RadioButtonNC16"
    Me.RadioButtonNC16.Size = New System.Drawing.Size(98, 20)
    Me.RadioButtonNC16.TabIndex = 1
    Me.RadioButtonNC16.TabStop = True
    Me.RadioButtonNC16.Text = "Population"
    Me.RadioButtonNC16.UseVisualStyleBackColor = True
    '
    'RadioButtonNC15
    '
    Me.RadioButtonNC15.AutoSize = True
    Me.RadioButtonNC15.Location = New System.Drawing.Point(139, 27)
    Me.RadioButtonNC15.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.RadioButtonNC15.Name = "RadioButtonNC15"
    Me.RadioButtonNC15.Size = New System.Drawing.Size(67, 20)
    Me.RadioButtonNC15.TabIndex = 2
    Me.RadioButtonNC15.TabStop = True
    Me.RadioButtonNC15.Text = "Sample"
    Me.RadioButtonNC15.UseVisualStyleBackColor = True
    '
    'HeaderPanel
    '
    Me.HeaderPanel.Dock = System.Windows.Forms.DockStyle.Top
    Me.HeaderPanel.Location = New System.Drawing.Point(0, 167)
    Me.HeaderPanel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.HeaderPanel.Name = "PanelNC11"
    Me.HeaderPanel.Size = New System.Drawing.Size(562, 5)
    Me.HeaderPanel.TabIndex = 4
    '
    'AccentBorderPanel
    '
    Me.AccentBorderPanel.Controls.Add(Me.MainPanel)
    Me.AccentBorderPanel.Dock = System.Windows.Forms.DockStyle.Top
    Me.AccentBorderPanel.Location = New System.Drawing.Point(0, 0)
    Me.AccentBorderPanel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.AccentBorderPanel.Name = "PanelBlueBorder4"
    Me.AccentBorderPanel.Padding = New System.Windows.Forms.Padding(1)
    Me.AccentBorderPanel.Size = New System.Drawing.Size(562, 167)
    Me.AccentBorderPanel.TabIndex = 1
    '
    'MainPanel
    '
    Me.MainPanel.BackColor = System.Drawing.Color.White
    Me.MainPanel.Controls.Add(Me.HeadingPanel)
    Me.MainPanel.Dock = System.Windows.Forms.DockStyle.Fill
    Me.MainPanel.Location = New System.Drawing.Point(1, 1)
    Me.MainPanel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.MainPanel.Name = "PanelNC12"
    Me.MainPanel.Padding = New System.Windows.Forms.Padding(11, 10, 11, 10)
    Me.MainPanel.Size = New System.Drawing.Size(560, 165)
    Me.MainPanel.TabIndex = 0
    '
    'HeadingPanel
    '
    Me.HeadingPanel.Controls.Add(Me.SubtitleLabel)
    Me.HeadingPanel.Controls.Add(Me.RadioOption8)
    Me.HeadingPanel.Controls.Add(Me.RadioOption1)
    Me.HeadingPanel.Controls.Add(Me.RadioOption7)
    Me.HeadingPanel.Controls.Add(Me.StatusLabel)
    Me.HeadingPanel.Controls.Add(Me.RadioOption6)
    Me.HeadingPanel.Controls.Add(Me.RadioOption2)
    Me.HeadingPanel.Controls.Add(Me.RadioOption13)
    Me.HeadingPanel.Controls.Add(Me.RadioOption16)
    Me.HeadingPanel.Controls.Add(Me.RadioOption3)
    Me.HeadingPanel.Controls.Add(Me.RadioOption9)
    Me.HeadingPanel.Controls.Add(Me.RadioOption5)
    Me.HeadingPanel.Controls.Add(Me.RadioOption15)
    Me.HeadingPanel.Controls.Add(Me.RadioOption11)
    Me.HeadingPanel.Controls.Add(Me.RadioOption4)
    Me.HeadingPanel.Controls.Add(Me.RadioOption12)
    Me.HeadingPanel.Controls.Add(Me.RadioOption14)
    Me.HeadingPanel.Controls.Add(Me.RadioOption10)
    Me.HeadingPanel.Dock = System.Windows.Forms.DockStyle.Fill
    Me.HeadingPanel.LabelText = "StatKey"
    Me.HeadingPanel.Location = New System.Drawing.Point(11, 10)
    Me.HeadingPanel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.HeadingPanel.Name = "PanelHeadingUnderlineTop4"
    Me.HeadingPanel.Padding = New System.Windows.Forms.Padding(0, 0, 0, 15)
    Me.HeadingPanel.Size = New System.Drawing.Size(538, 145)
    Me.HeadingPanel.TabIndex = 1
    '
    'SubtitleLabel
    '
    Me.SubtitleLabel.AutoSize = True
    Me.SubtitleLabel.Font = New System.Drawing.Font("Tahoma", 7.6!, System.Drawing.FontStyle.Bold)
    Me.SubtitleLabel.Location = New System.Drawing.Point(1, 26)
    Me.SubtitleLabel.Name = "LabelNC14"
    Me.SubtitleLabel.Size = New System.Drawing.Size(80, 16)
    Me.SubtitleLabel.TabIndex = 18
    Me.SubtitleLabel.Text = "Discrete PD"
    '
    'RadioOption8
    '
    Me.RadioOption8.AutoSize = True
    Me.RadioOption8.Location = New System.Drawing.Point(9, 71)
    Me.RadioOption8.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.RadioOption8.Name = "RadioButtonNC17"
    Me.RadioOption8.Size = New System.Drawing.Size(123, 20)
    Me.RadioOption8.TabIndex = 2
    Me.RadioOption8.TabStop = True
    Me.RadioOption8.Text = "Waiting Time"
    Me.RadioOption8.UseVisualStyleBackColor = True
    '
    'RadioOption1
    '
    Me.RadioOption1.AutoSize = True
    Me.RadioOption1.Location = New System.Drawing.Point(9, 46)
    Me.RadioOption1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.RadioOption1.Name = "RadioButtonNC18"
    Me.RadioOption1.Size = New System.Drawing.Size(54, 20)
    Me.RadioOption1.TabIndex = 1
    Me.RadioOption1.TabStop = True
    Me.RadioOption1.Text = "Mean"
    Me.RadioOption1.UseVisualStyleBackColor = True
    '
    'RadioOption7
    '
    Me.RadioOption7.AutoSize = True
    Me.RadioOption7.Location = New System.Drawing.Point(9, 96)
    Me.RadioOption7.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.RadioOption7.Name = "RadioButtonNC14"
    Me.RadioOption7.Size = New System.Drawing.Size(93, 20)
    Me.RadioOption7.TabIndex = 3
    Me.RadioOption7.TabStop = True
    Me.RadioOption7.Text = "Success #"
    Me.RadioOption7.UseVisualStyleBackColor = True
    '
    'StatusLabel
    '
    Me.StatusLabel.AutoSize = True
    Me.StatusLabel.Font = New System.Drawing.Font("Tahoma", 7.6!, System.Drawing.FontStyle.Bold)
    Me.StatusLabel.Location = New System.Drawing.Point(395, 26)
    Me.StatusLabel.Name = "RadioButtonNC1"
    Me.StatusLabel.Size = New System.Drawing.Size(62, 16)
    Me.StatusLabel.TabIndex = 19
    Me.StatusLabel.Text = "StatKey"
    '
    'RadioOption6
    '
    Me.RadioOption6.AutoSize = True
    Me.RadioOption6.Location = New System.Drawing.Point(9, 121)
    Me.RadioOption6.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.RadioOption6.Name = "RadioButtonNC2"
    Me.RadioOption6.Size = New System.Drawing.Size(92, 20)
    Me.RadioOption6.TabIndex = 4
    Me.RadioOption6.TabStop = True
    Me.RadioOption6.Text = "Variance"
    Me.RadioOption6.UseVisualStyleBackColor = True
    '
    'RadioOption2
    '
    Me.RadioOption2.AutoSize = True
    Me.RadioOption2.Location = New System.Drawing.Point(403, 46)
    Me.RadioOption2.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.RadioOption2.Name = "RadioButtonNC13"
    Me.RadioOption2.Size = New System.Drawing.Size(77, 20)
    Me.RadioOption2.TabIndex = 13
    Me.RadioOption2.TabStop = True
    Me.RadioOption2.Text = "Median"
    Me.RadioOption2.UseVisualStyleBackColor = True
    '
    'RadioOption13
    '
    Me.RadioOption13.AutoSize = True
    Me.RadioOption13.Location = New System.Drawing.Point(403, 121)
    Me.RadioOption13.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.RadioOption13.Name = "RadioButtonNC11"
    Me.RadioOption13.Size = New System.Drawing.Size(72, 20)
    Me.RadioOption13.TabIndex = 16
    Me.RadioOption13.TabStop = True
    Me.RadioOption13.Text = "Moderate"
    Me.RadioOption13.UseVisualStyleBackColor = True
    '
    'RadioOption16
    '
    Me.RadioOption16.AutoSize = True
    Me.RadioOption16.Location = New System.Drawing.Point(403, 70)
    Me.RadioOption16.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.RadioOption16.Name = "RadioButtonNC12"
    Me.RadioOption16.Size = New System.Drawing.Size(119, 20)
    Me.RadioOption16.TabIndex = 14
    Me.RadioOption16.TabStop = True
    Me.RadioOption16.Text = "Bernoulli trials"
    Me.RadioOption16.UseVisualStyleBackColor = True
    '
    'RadioOption3
    '
    Me.RadioOption3.AutoSize = True
    Me.RadioOption3.Location = New System.Drawing.Point(139, 96)
    Me.RadioOption3.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.RadioOption3.Name = "RadioButtonNC9"
    Me.RadioOption3.Size = New System.Drawing.Size(106, 20)
    Me.RadioOption3.TabIndex = 7
    Me.RadioOption3.TabStop = True
    Me.RadioOption3.Text = "Proportions"
    Me.RadioOption3.UseVisualStyleBackColor = True
    '
    'RadioOption9
    '
    Me.RadioOption9.AutoSize = True
    Me.RadioOption9.Location = New System.Drawing.Point(251, 121)
    Me.RadioOption9.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.RadioOption9.Name = "RadioButtonNC10"
    Me.RadioOption9.Size = New System.Drawing.Size(71, 20)
    Me.RadioOption9.TabIndex = 12
    Me.RadioOption9.TabStop = True
    Me.RadioOption9.Text = "t-dist."
    Me.RadioOption9.UseVisualStyleBackColor = True
    '
    'RadioOption5
    '
    Me.RadioOption5.AutoSize = True
    Me.RadioOption5.Location = New System.Drawing.Point(139, 46)
    Me.RadioOption5.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.RadioOption5.Name = "RadioButtonNC8"
    Me.RadioOption5.Size = New System.Drawing.Size(36, 20)
    Me.RadioOption5.TabIndex = 5
    Me.RadioOption5.TabStop = True
    Me.RadioOption5.Text = "HI"
    Me.RadioOption5.UseVisualStyleBackColor = True
    '
    'RadioOption15
    '
    Me.RadioOption15.AutoSize = True
    Me.RadioOption15.Location = New System.Drawing.Point(403, 96)
    Me.RadioOption15.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.RadioOption15.Name = "RadioButtonNC3"
    Me.RadioOption15.Size = New System.Drawing.Size(130, 20)
    Me.RadioOption15.TabIndex = 15
    Me.RadioOption15.TabStop = True
    Me.RadioOption15.Text = "Goodness of fit"
    Me.RadioOption15.UseVisualStyleBackColor = True
    '
    'RadioOption11
    '
    Me.RadioOption11.AutoSize = True
    Me.RadioOption11.Location = New System.Drawing.Point(251, 71)
    Me.RadioOption11.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.RadioOption11.Name = "RadioButtonNC4"
    Me.RadioOption11.Size = New System.Drawing.Size(94, 20)
    Me.RadioOption11.TabIndex = 10
    Me.RadioOption11.TabStop = True
    Me.RadioOption11.Text = "Independent"
    Me.RadioOption11.UseVisualStyleBackColor = True
    '
    'RadioOption4
    '
    Me.RadioOption4.AutoSize = True
    Me.RadioOption4.Location = New System.Drawing.Point(139, 71)
    Me.RadioOption4.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.RadioOption4.Name = "RadioButtonNC5"
    Me.RadioOption4.Size = New System.Drawing.Size(73, 20)
    Me.RadioOption4.TabIndex = 6
    Me.RadioOption4.TabStop = True
    Me.RadioOption4.Text = "Paired"
    Me.RadioOption4.UseVisualStyleBackColor = True
    '
    'RadioOption12
    '
    Me.RadioOption12.AutoSize = True
    Me.RadioOption12.Location = New System.Drawing.Point(251, 46)
    Me.RadioOption12.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.RadioOption12.Name = "RadioButtonNC6"
    Me.RadioOption12.Size = New System.Drawing.Size(111, 20)
    Me.RadioOption12.TabIndex = 9
    Me.RadioOption12.TabStop = True
    Me.RadioOption12.Text = "Independence"
    Me.RadioOption12.UseVisualStyleBackColor = True
    '
    'RadioOption14
    '
    Me.RadioOption14.AutoSize = True
    Me.RadioOption14.Location = New System.Drawing.Point(139, 121)
    Me.RadioOption14.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.RadioOption14.Name = "RadioButtonNC7"
    Me.RadioOption14.Size = New System.Drawing.Size(70, 20)
    Me.RadioOption14.TabIndex = 8
    Me.RadioOption14.Text = "Per One"
    Me.RadioOption14.UseVisualStyleBackColor = True
    '
    'RadioOption10
    '
    Me.RadioOption10.AutoSize = True
    Me.RadioOption10.Location = New System.Drawing.Point(251, 96)
    Me.RadioOption10.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.RadioOption10.Name = "fred"
    Me.RadioOption10.Size = New System.Drawing.Size(136, 20)
    Me.RadioOption10.TabIndex = 11
    Me.RadioOption10.TabStop = True
    Me.RadioOption10.Text = "Means Different"
    Me.RadioOption10.UseVisualStyleBackColor = True
    '
    'ContentPanel
    '
    Me.ContentPanel.Controls.Add(Me.OrangeButton)
    Me.ContentPanel.Controls.Add(Me.ActionButton)
    Me.ContentPanel.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.ContentPanel.Location = New System.Drawing.Point(5, 719)
    Me.ContentPanel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.ContentPanel.Name = "PanelNC13"
    Me.ContentPanel.Size = New System.Drawing.Size(562, 46)
    Me.ContentPanel.TabIndex = 5
    '
    'OrangeButton
    '
    Me.OrangeButton.BackColor = System.Drawing.Color.Transparent
    Me.OrangeButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.OrangeButton.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.OrangeButton.FlatAppearance.BorderSize = 0
    Me.OrangeButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
    Me.OrangeButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
    Me.OrangeButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.OrangeButton.Image = Global.Charting.ImageResources.Procs_Favorites_Add
    Me.OrangeButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.OrangeButton.Location = New System.Drawing.Point(0, 5)
    Me.OrangeButton.Name = "ButtonOrange_Ok"
    Me.OrangeButton.Size = New System.Drawing.Size(155, 35)
    Me.OrangeButton.TabIndex = 0
    Me.OrangeButton.Tag = ""
    Me.OrangeButton.Text = "Add to Procedures"
    Me.OrangeButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
    Me.ToolTipNC1.SetToolTip(Me.OrangeButton, "Add the Procedure comand")
    Me.OrangeButton.UseVisualStyleBackColor = True
    '
    'ActionButton
    '
    Me.ActionButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.ActionButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.ActionButton.Location = New System.Drawing.Point(462, 5)
    Me.ActionButton.Margin = New System.Windows.Forms.Padding(5)
    Me.ActionButton.Name = "ButtonNC_Cancel"
    Me.ActionButton.Size = New System.Drawing.Size(100, 34)
    Me.ActionButton.TabIndex = 2
    Me.ActionButton.Tag = ""
    Me.ActionButton.Text = "Cancel"
    Me.ActionButton.UseVisualStyleBackColor = True
    '
    'PanelNC14
    '
    Me.PanelNC14.Controls.Add(Me.ButtonOrange_HelpPDF)
    Me.PanelNC14.Controls.Add(Me.ButtonOrange_Help)
    Me.PanelNC14.Dock = System.Windows.Forms.DockStyle.Top
    Me.PanelNC14.Location = New System.Drawing.Point(5, 0)
    Me.PanelNC14.Name = "PanelNC14"
    Me.PanelNC14.Padding = New System.Windows.Forms.Padding(0, 1, 0, 1)
    Me.PanelNC14.Size = New System.Drawing.Size(562, 28)
    Me.PanelNC14.TabIndex = 501
    '
    'ButtonOrange_HelpPDF
    '
    Me.ButtonOrange_HelpPDF.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.ButtonOrange_HelpPDF.BackColor = System.Drawing.Color.Transparent
    Me.ButtonOrange_HelpPDF.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.ButtonOrange_HelpPDF.FlatAppearance.BorderSize = 0
    Me.ButtonOrange_HelpPDF.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
    Me.ButtonOrange_HelpPDF.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
    Me.ButtonOrange_HelpPDF.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.ButtonOrange_HelpPDF.Image = Global.Charting.ImageResources.HelpPDF_Small
    Me.ButtonOrange_HelpPDF.Location = New System.Drawing.Point(510, 1)
    Me.ButtonOrange_HelpPDF.Name = "ButtonOrange_HelpPDF"
    Me.ButtonOrange_HelpPDF.Size = New System.Drawing.Size(26, 26)
    Me.ButtonOrange_HelpPDF.TabIndex = 1
    Me.ToolTipNC1.SetToolTip(Me.ButtonOrange_HelpPDF, "Help on this Dialog box")
    Me.ButtonOrange_HelpPDF.UseVisualStyleBackColor = True
    '
    'ButtonOrange_Help
    '
    Me.ButtonOrange_Help.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.ButtonOrange_Help.BackColor = System.Drawing.Color.Transparent
    Me.ButtonOrange_Help.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.ButtonOrange_Help.FlatAppearance.BorderSize = 0
    Me.ButtonOrange_Help.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
    Me.ButtonOrange_Help.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
    Me.ButtonOrange_Help.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.ButtonOrange_Help.Image = Global.Charting.ImageResources.Help_Small
    Me.ButtonOrange_Help.Location = New System.Drawing.Point(536, 1)
    Me.ButtonOrange_Help.Name = "ButtonOrange_Help"
    Me.ButtonOrange_Help.Size = New System.Drawing.Size(26, 26)
    Me.ButtonOrange_Help.TabIndex = 2
    Me.ToolTipNC1.SetToolTip(Me.ButtonOrange_Help, "Open user Website page")
    Me.ButtonOrange_Help.UseVisualStyleBackColor = True
    '
    'ProbCalcFrm
    '
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
    Me.CancelButton = Me.ActionButton
    Me.ClientSize = New System.Drawing.Size(572, 765)
    Me.Controls.Add(Me.BackPanel)
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "ProbCalcFrm"
    Me.Text = "Probability Calculations"
    Me.BackPanel.ResumeLayout(False)
    Me.PanelNC1.ResumeLayout(False)
    Me.PanelNC2.ResumeLayout(False)
    Me.BorderPanel.ResumeLayout(False)
    Me.SidePanel.ResumeLayout(False)
    Me.PanelHeadingUnderlineTop1.ResumeLayout(False)
    Me.PanelHeadingUnderlineTop1.PerformLayout()
    Me.PanelNC4.ResumeLayout(False)
    Me.PanelNC4.PerformLayout()
    Me.SecondaryBorderPanel.ResumeLayout(False)
    Me.InfoPanel.ResumeLayout(False)
    Me.PanelHeadingUnderlineTop2.ResumeLayout(False)
    Me.PanelHeadingUnderlineTop2.PerformLayout()
    Me.PanelNC7.ResumeLayout(False)
    Me.PanelNC7.PerformLayout()
    Me.PanelNC8.ResumeLayout(False)
    Me.PanelNC8.PerformLayout()
    Me.FooterBorderPanel.ResumeLayout(False)
    Me.BottomPanel.ResumeLayout(False)
    Me.SubHeadingPanel.ResumeLayout(False)
    Me.SubHeadingPanel.PerformLayout()
    Me.AccentBorderPanel.ResumeLayout(False)
    Me.MainPanel.ResumeLayout(False)
    Me.HeadingPanel.ResumeLayout(False)
    Me.HeadingPanel.PerformLayout()
    Me.ContentPanel.ResumeLayout(False)
    Me.PanelNC14.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub

  Friend WithEvents BackPanel As Global.Controls.PanelFormBack
  Friend WithEvents PanelNC1 As Global.Controls.PanelNC
  Friend WithEvents PanelNC2 As Global.Controls.PanelNC
  Friend WithEvents BorderPanel As Global.Controls.PanelBlueBorder
  Friend WithEvents SidePanel As Global.Controls.PanelNC
  Friend WithEvents PanelHeadingUnderlineTop1 As Global.Controls.PanelHeadingUnderlineTop
  Friend WithEvents PanelNC4 As Global.Controls.PanelNC
  Friend WithEvents LabelNC1 As Global.Controls.LabelNC
  Friend WithEvents CaptionLabel As Global.Controls.LabelNC
  Friend WithEvents InputTextBox As Global.Controls.TextBoxNC
  Friend WithEvents ValueTextBox As Global.Controls.TextBoxNC
  Friend WithEvents NameTextBox As Global.Controls.TextBoxNC
  Friend WithEvents DescriptionTextBox As Global.Controls.TextBoxNC
  Friend WithEvents ResultLabel As Global.Controls.LabelNC
  Friend WithEvents TitleLabel As Global.Controls.LabelNC
  Friend WithEvents UnitLabel As Global.Controls.LabelNC
  Friend WithEvents FooterPanel As Global.Controls.PanelNC
  Friend WithEvents SecondaryBorderPanel As Global.Controls.PanelBlueBorder
  Friend WithEvents InfoPanel As Global.Controls.PanelNC
  Friend WithEvents PanelHeadingUnderlineTop2 As Global.Controls.PanelHeadingUnderlineTop
  Friend WithEvents PanelNC7 As Global.Controls.PanelNC
  Friend WithEvents LabelNC6 As Global.Controls.LabelNC
  Friend WithEvents LabelNC7 As Global.Controls.LabelNC
  Friend WithEvents TextBoxNC5 As Global.Controls.TextBoxNC
  Friend WithEvents TextBoxNC6 As Global.Controls.TextBoxNC
  Friend WithEvents LabelNC8 As Global.Controls.LabelNC
  Friend WithEvents PanelNC8 As Global.Controls.PanelNC
  Friend WithEvents LabelNC9 As Global.Controls.LabelNC
  Friend WithEvents TextBoxNC7 As Global.Controls.TextBoxNC
  Friend WithEvents LabelNC10 As Global.Controls.LabelNC
  Friend WithEvents LabelNC11 As Global.Controls.LabelNC
  Friend WithEvents TextBoxNC8 As Global.Controls.TextBoxNC
  Friend WithEvents TextBoxNC9 As Global.Controls.TextBoxNC
  Friend WithEvents LabelNC12 As Global.Controls.LabelNC
  Friend WithEvents LabelNC13 As Global.Controls.LabelNC
  Friend WithEvents TextBoxNC10 As Global.Controls.TextBoxNC
  Friend WithEvents TopPanel As Global.Controls.PanelNC
  Friend WithEvents FooterBorderPanel As Global.Controls.PanelBlueBorder
  Friend WithEvents BottomPanel As Global.Controls.PanelNC
  Friend WithEvents SubHeadingPanel As Global.Controls.PanelHeadingUnderlineTop
  Friend WithEvents RadioButtonNC16 As Global.Controls.RadioButtonNC
  Friend WithEvents RadioButtonNC15 As Global.Controls.RadioButtonNC
  Friend WithEvents HeaderPanel As Global.Controls.PanelNC
  Friend WithEvents AccentBorderPanel As Global.Controls.PanelBlueBorder
  Friend WithEvents MainPanel As Global.Controls.PanelNC
  Friend WithEvents HeadingPanel As Global.Controls.PanelHeadingUnderlineTop
  Friend WithEvents SubtitleLabel As Global.Controls.LabelNC
  Friend WithEvents RadioOption8 As Global.Controls.RadioButtonNC
  Friend WithEvents RadioOption1 As Global.Controls.RadioButtonNC
  Friend WithEvents RadioOption7 As Global.Controls.RadioButtonNC
  Friend WithEvents StatusLabel As Global.Controls.LabelNC
  Friend WithEvents RadioOption6 As Global.Controls.RadioButtonNC
  Friend WithEvents RadioOption2 As Global.Controls.RadioButtonNC
  Friend WithEvents RadioOption13 As Global.Controls.RadioButtonNC
  Friend WithEvents RadioOption16 As Global.Controls.RadioButtonNC
  Friend WithEvents RadioOption3 As Global.Controls.RadioButtonNC
  Friend WithEvents RadioOption9 As Global.Controls.RadioButtonNC
  Friend WithEvents RadioOption5 As Global.Controls.RadioButtonNC
  Friend WithEvents RadioOption15 As Global.Controls.RadioButtonNC
  Friend WithEvents RadioOption11 As Global.Controls.RadioButtonNC
  Friend WithEvents RadioOption4 As Global.Controls.RadioButtonNC
  Friend WithEvents RadioOption12 As Global.Controls.RadioButtonNC
  Friend WithEvents RadioOption14 As Global.Controls.RadioButtonNC
  Friend WithEvents RadioOption10 As Global.Controls.RadioButtonNC
  Friend WithEvents ContentPanel As Global.Controls.PanelNC
  Friend WithEvents OrangeButton As Global.Controls.ButtonOrange
  Friend WithEvents ActionButton As Global.Controls.ButtonNC
  Friend WithEvents PanelNC14 As Global.Controls.PanelNC
  Friend WithEvents ButtonOrange_HelpPDF As Global.Controls.ButtonOrange
  Friend WithEvents ButtonOrange_Help As Global.Controls.ButtonOrange
  Friend WithEvents ToolTipNC1 As Global.Controls.ToolTipNC

End Class
End Namespace
