Namespace PASS_2010
Partial Public NotInheritable Class OddsRatioFrm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OddsRatioFrm))
        Me.FormBackPanel = New Global.Controls.PanelFormBack
        Me.Panel5 = New Global.Controls.PanelNC
        Me.Panel6 = New Global.Controls.PanelNC
        Me.BlueBorderPanel = New Global.Controls.PanelBlueBorder
        Me.TopPanel = New Global.Controls.PanelNC
        Me.LeftPanel = New Global.Controls.PanelNC
        Me.OptionsTabs = New Global.Controls.TabControlNC
        Me.ResultsTabPage = New System.Windows.Forms.TabPage
        Me.SecondBluePanel = New Global.Controls.PanelBlueBorder
        Me.FooterPanel = New Global.Controls.PanelNC
        Me.TopHeadingPanel = New Global.Controls.PanelHeadingUnderlineTop
        Me.FooterLabel = New Global.Controls.LabelNC
        Me.LowerTextBox = New Global.Controls.TextBoxNC
        Me.SubtitleLabel = New Global.Controls.LabelNC
        Me.TitleLabel = New Global.Controls.LabelNC
        Me.UpperTextBox = New Global.Controls.TextBoxNC
        Me.InputTextBox = New Global.Controls.TextBoxNC
        Me.InnerPanelTwo = New Global.Controls.PanelNC
        Me.SidePanel = New Global.Controls.PanelBlueBorder
        Me.BottomPanel = New Global.Controls.PanelNC
        Me.SubHeadingPanel = New Global.Controls.PanelHeadingUnderlineTop
        Me.ResultLabel = New Global.Controls.LabelNC
        Me.NoteLabel = New Global.Controls.LabelNC
        Me.SecondTextBox = New Global.Controls.TextBoxNC
        Me.ValueTextBox = New Global.Controls.TextBoxNC
        Me.Button1 = New Global.Controls.ButtonNC
        Me.InnerPanel = New Global.Controls.PanelNC
        Me.AccentPanel = New Global.Controls.PanelBlueBorder
        Me.MainPanel = New Global.Controls.PanelNC
        Me.HeadingPanel = New Global.Controls.PanelHeadingUnderlineTop
        Me.ThirdRadioButton = New Global.Controls.RadioButtonNC
        Me.FirstRadioButton = New Global.Controls.RadioButtonNC
        Me.SecondRadioButton = New Global.Controls.RadioButtonNC
        Me.SummaryTabPage = New System.Windows.Forms.TabPage
        Me.FramePanel = New Global.Controls.PanelBlueBorder
        Me.ContainerPanel = New Global.Controls.PanelNC
        Me.DetailHeadingPanel = New Global.Controls.PanelHeadingUnderlineTop
        Me.TextBox5 = New Global.Controls.TextBoxNC
        Me.Label4 = New Global.Controls.LabelNC
        Me.CaptionLabel = New Global.Controls.LabelNC
        Me.DescriptionTextBox = New Global.Controls.TextBoxNC
        Me.HintLabel = New Global.Controls.LabelNC
        Me.Label1 = New Global.Controls.LabelNC
        Me.TextBox1 = New Global.Controls.TextBoxNC
        Me.TextBox2 = New Global.Controls.TextBoxNC
        Me.Panel1 = New Global.Controls.PanelNC
        Me.BlueBorderPanel1 = New Global.Controls.PanelBlueBorder
        Me.Panel2 = New Global.Controls.PanelNC
        Me.HeadingUnderlinePanel1 = New Global.Controls.PanelHeadingUnderlineTop
        Me.Button2 = New Global.Controls.ButtonNC
        Me.Label2 = New Global.Controls.LabelNC
        Me.Label3 = New Global.Controls.LabelNC
        Me.TextBox3 = New Global.Controls.TextBoxNC
        Me.TextBox4 = New Global.Controls.TextBoxNC
        Me.Panel3 = New Global.Controls.PanelNC
        Me.BlueBorderPanel2 = New Global.Controls.PanelBlueBorder
        Me.Panel4 = New Global.Controls.PanelNC
        Me.HeadingUnderlinePanel2 = New Global.Controls.PanelHeadingUnderlineTop
        Me.RadioButton5 = New Global.Controls.RadioButtonNC
        Me.RadioButton4 = New Global.Controls.RadioButtonNC
        Me.RadioButton2 = New Global.Controls.RadioButtonNC
        Me.RadioButton6 = New Global.Controls.RadioButtonNC
        Me.RadioButton8 = New Global.Controls.RadioButtonNC
        Me.RadioButton7 = New Global.Controls.RadioButtonNC
        Me.RadioButton3 = New Global.Controls.RadioButtonNC
        Me.RadioButton9 = New Global.Controls.RadioButtonNC
        Me.RadioButton1 = New Global.Controls.RadioButtonNC
        Me.ContentPanel = New Global.Controls.PanelNC
        Me.AddToFavButton = New Global.Controls.ButtonOrange
        Me.ActionButton = New Global.Controls.ButtonNC
        Me.Panel7 = New Global.Controls.PanelNC
        Me.PdfButton = New Global.Controls.ButtonOrange
        Me.HelpButton = New Global.Controls.ButtonOrange
        Me.ToolTipControl = New Global.Controls.ToolTipNC
        Me.FormBackPanel.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.BlueBorderPanel.SuspendLayout()
        Me.TopPanel.SuspendLayout()
        Me.LeftPanel.SuspendLayout()
        Me.OptionsTabs.SuspendLayout()
        Me.ResultsTabPage.SuspendLayout()
        Me.SecondBluePanel.SuspendLayout()
        Me.FooterPanel.SuspendLayout()
        Me.TopHeadingPanel.SuspendLayout()
        Me.SidePanel.SuspendLayout()
        Me.BottomPanel.SuspendLayout()
        Me.SubHeadingPanel.SuspendLayout()
        Me.AccentPanel.SuspendLayout()
        Me.MainPanel.SuspendLayout()
        Me.HeadingPanel.SuspendLayout()
        Me.SummaryTabPage.SuspendLayout()
        Me.FramePanel.SuspendLayout()
        Me.ContainerPanel.SuspendLayout()
        Me.DetailHeadingPanel.SuspendLayout()
        Me.BlueBorderPanel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.HeadingUnderlinePanel1.SuspendLayout()
        Me.BlueBorderPanel2.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.HeadingUnderlinePanel2.SuspendLayout()
        Me.ContentPanel.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.SuspendLayout()
        '
        'FormBackPanel
        '
        Me.FormBackPanel.Controls.Add(Me.Panel5)
        Me.FormBackPanel.Controls.Add(Me.ContentPanel)
        Me.FormBackPanel.Controls.Add(Me.Panel7)
        Me.FormBackPanel.Location = New System.Drawing.Point(0, 0)
        Me.FormBackPanel.Name = "PanelFormBack"
        Me.FormBackPanel.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.FormBackPanel.Size = New System.Drawing.Size(612, 696)
        Me.FormBackPanel.TabIndex = 0
        '
        'Panel5
        '
        Me.Panel5.AutoScroll = True
        Me.Panel5.Controls.Add(Me.Panel6)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel5.Location = New System.Drawing.Point(5, 28)
        Me.Panel5.Name = "PanelNC1"
        Me.Panel5.Size = New System.Drawing.Size(602, 623)
        Me.Panel5.TabIndex = 0
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.BlueBorderPanel)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel6.Location = New System.Drawing.Point(0, 0)
        Me.Panel6.Name = "PanelNC9"
        Me.Panel6.Size = New System.Drawing.Size(602, 623)
        Me.Panel6.TabIndex = 0
        '
        'BlueBorderPanel
        '
        Me.BlueBorderPanel.Controls.Add(Me.TopPanel)
        Me.BlueBorderPanel.Location = New System.Drawing.Point(0, 0)
        Me.BlueBorderPanel.Name = "PnlOuterBorder"
        Me.BlueBorderPanel.Padding = New System.Windows.Forms.Padding(1)
        Me.BlueBorderPanel.Size = New System.Drawing.Size(602, 623)
        Me.BlueBorderPanel.TabIndex = 0
        '
        'TopPanel
        '
        Me.TopPanel.AutoScroll = True
        Me.TopPanel.BackColor = System.Drawing.Color.White
        Me.TopPanel.Controls.Add(Me.LeftPanel)
        Me.TopPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TopPanel.Location = New System.Drawing.Point(1, 1)
        Me.TopPanel.Name = "PanelNC12"
        Me.TopPanel.Size = New System.Drawing.Size(600, 621)
        Me.TopPanel.TabIndex = 1
        '
        'LeftPanel
        '
        Me.LeftPanel.AutoScroll = True
        Me.LeftPanel.Controls.Add(Me.OptionsTabs)
        Me.LeftPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LeftPanel.Location = New System.Drawing.Point(0, 0)
        Me.LeftPanel.Name = "LeftPanel"
        Me.LeftPanel.Padding = New System.Windows.Forms.Padding(10)
        Me.LeftPanel.Size = New System.Drawing.Size(600, 621)
        Me.LeftPanel.TabIndex = 0
        '
        'OptionsTabs
        '
        Me.OptionsTabs.Controls.Add(Me.ResultsTabPage)
        Me.OptionsTabs.Controls.Add(Me.SummaryTabPage)
        Me.OptionsTabs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OptionsTabs.Location = New System.Drawing.Point(10, 10)
        Me.OptionsTabs.Margin = New System.Windows.Forms.Padding(5)
        Me.OptionsTabs.Name = "OptionsTabs"
        Me.OptionsTabs.SelectedIndex = 0
        Me.OptionsTabs.Size = New System.Drawing.Size(580, 601)
        Me.OptionsTabs.TabIndex = 0
        '
        'ResultsTabPage
        '
        Me.ResultsTabPage.Controls.Add(Me.SecondBluePanel)
        Me.ResultsTabPage.Controls.Add(Me.InnerPanelTwo)
        Me.ResultsTabPage.Controls.Add(Me.SidePanel)
        Me.ResultsTabPage.Controls.Add(Me.InnerPanel)
        Me.ResultsTabPage.Controls.Add(Me.AccentPanel)
        Me.ResultsTabPage.Location = New System.Drawing.Point(4, 25)
        Me.ResultsTabPage.Name = "TabPage4"
        Me.ResultsTabPage.Padding = New System.Windows.Forms.Padding(5)
        Me.ResultsTabPage.Size = New System.Drawing.Size(572, 572)
        Me.ResultsTabPage.TabIndex = 0
        Me.ResultsTabPage.Text = "Solve Sample Size"
        Me.ResultsTabPage.UseVisualStyleBackColor = True
        '
        'SecondBluePanel
        '
        Me.SecondBluePanel.Controls.Add(Me.FooterPanel)
        Me.SecondBluePanel.Location = New System.Drawing.Point(289, 138)
        Me.SecondBluePanel.Name = "PanelBlueBorder4"
        Me.SecondBluePanel.Padding = New System.Windows.Forms.Padding(1)
        Me.SecondBluePanel.Size = New System.Drawing.Size(278, 429)
        Me.SecondBluePanel.TabIndex = 3
        '
        'FooterPanel
        '
        Me.FooterPanel.BackColor = System.Drawing.Color.White
        Me.FooterPanel.Controls.Add(Me.TopHeadingPanel)
        Me.FooterPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FooterPanel.Location = New System.Drawing.Point(1, 1)
        Me.FooterPanel.Name = "PanelNC5"
        Me.FooterPanel.Padding = New System.Windows.Forms.Padding(10)
        Me.FooterPanel.Size = New System.Drawing.Size(276, 427)
        Me.FooterPanel.TabIndex = 0
        '
        'TopHeadingPanel
        '
        Me.TopHeadingPanel.Controls.Add(Me.FooterLabel)
        Me.TopHeadingPanel.Controls.Add(Me.LowerTextBox)
        Me.TopHeadingPanel.Controls.Add(Me.SubtitleLabel)
        Me.TopHeadingPanel.Controls.Add(Me.TitleLabel)
        Me.TopHeadingPanel.Controls.Add(Me.UpperTextBox)
        Me.TopHeadingPanel.Controls.Add(Me.InputTextBox)
        Me.TopHeadingPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TopHeadingPanel.LabelText = "Enter Parameters"
        Me.TopHeadingPanel.Location = New System.Drawing.Point(10, 10)
        Me.TopHeadingPanel.Name = "PanelHeadingUnderlineTop1"
        Me.TopHeadingPanel.Size = New System.Drawing.Size(256, 407)
        Me.TopHeadingPanel.TabIndex = 0
        '
        'FooterLabel
        '
        Me.FooterLabel.AutoSize = True
        Me.FooterLabel.Location = New System.Drawing.Point(1, 29)
        Me.FooterLabel.Name = "LabelNC2"
        Me.FooterLabel.Size = New System.Drawing.Size(51, 16)
        Me.FooterLabel.TabIndex = 1
        Me.FooterLabel.Text = "Prob 1 :"
        '
        'LowerTextBox
        '
        Me.LowerTextBox.Location = New System.Drawing.Point(4, 154)
        Me.LowerTextBox.Name = "TextBox4"
        Me.LowerTextBox.ReadOnly = True
        Me.LowerTextBox.Size = New System.Drawing.Size(240, 24)
        Me.LowerTextBox.TabIndex = 6
        '
        'SubtitleLabel
        '
        Me.SubtitleLabel.AutoSize = True
        Me.SubtitleLabel.Location = New System.Drawing.Point(1, 82)
        Me.SubtitleLabel.Name = "LabelNC5"
        Me.SubtitleLabel.Size = New System.Drawing.Size(125, 16)
        Me.SubtitleLabel.TabIndex = 3
        Me.SubtitleLabel.Text = "Sample Size (n1) :"
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.Location = New System.Drawing.Point(1, 135)
        Me.TitleLabel.Name = "LabelNC4"
        Me.TitleLabel.Size = New System.Drawing.Size(125, 16)
        Me.TitleLabel.TabIndex = 5
        Me.TitleLabel.Text = "Sample Size (n2) :"
        '
        'UpperTextBox
        '
        Me.UpperTextBox.Location = New System.Drawing.Point(4, 101)
        Me.UpperTextBox.Name = "TextBox3"
        Me.UpperTextBox.ReadOnly = True
        Me.UpperTextBox.Size = New System.Drawing.Size(240, 24)
        Me.UpperTextBox.TabIndex = 4
        '
        'InputTextBox
        '
        Me.InputTextBox.Location = New System.Drawing.Point(4, 48)
        Me.InputTextBox.Name = "TextBox1"
        Me.InputTextBox.ReadOnly = True
        Me.InputTextBox.Size = New System.Drawing.Size(240, 24)
        Me.InputTextBox.TabIndex = 2
        '
        'InnerPanelTwo
        '
        Me.InnerPanelTwo.Dock = System.Windows.Forms.DockStyle.Left
        Me.InnerPanelTwo.Location = New System.Drawing.Point(284, 138)
        Me.InnerPanelTwo.Name = "PanelNC10"
        Me.InnerPanelTwo.Size = New System.Drawing.Size(5, 429)
        Me.InnerPanelTwo.TabIndex = 10
        '
        'SidePanel
        '
        Me.SidePanel.Controls.Add(Me.BottomPanel)
        Me.SidePanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.SidePanel.Location = New System.Drawing.Point(5, 138)
        Me.SidePanel.Name = "PanelBlueBorder2"
        Me.SidePanel.Padding = New System.Windows.Forms.Padding(1)
        Me.SidePanel.Size = New System.Drawing.Size(279, 429)
        Me.SidePanel.TabIndex = 2
        '
        'BottomPanel
        '
        Me.BottomPanel.BackColor = System.Drawing.Color.White
        Me.BottomPanel.Controls.Add(Me.SubHeadingPanel)
        Me.BottomPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BottomPanel.Location = New System.Drawing.Point(1, 1)
        Me.BottomPanel.Name = "PanelNC8"
        Me.BottomPanel.Padding = New System.Windows.Forms.Padding(10)
        Me.BottomPanel.Size = New System.Drawing.Size(277, 427)
        Me.BottomPanel.TabIndex = 0
        '
        'SubHeadingPanel
        '
        Me.SubHeadingPanel.Controls.Add(Me.ResultLabel)
        Me.SubHeadingPanel.Controls.Add(Me.NoteLabel)
        Me.SubHeadingPanel.Controls.Add(Me.SecondTextBox)
        Me.SubHeadingPanel.Controls.Add(Me.ValueTextBox)
        Me.SubHeadingPanel.Controls.Add(Me.Button1)
        Me.SubHeadingPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SubHeadingPanel.LabelText = "Optional Parameters"
        Me.SubHeadingPanel.Location = New System.Drawing.Point(10, 10)
        Me.SubHeadingPanel.Name = "PanelHeadingUnderlineTop2"
        Me.SubHeadingPanel.Size = New System.Drawing.Size(257, 407)
        Me.SubHeadingPanel.TabIndex = 4
        '
        'ResultLabel
        '
        Me.ResultLabel.AutoSize = True
        Me.ResultLabel.Location = New System.Drawing.Point(1, 82)
        Me.ResultLabel.Name = "LabelNC6"
        Me.ResultLabel.Size = New System.Drawing.Size(53, 16)
        Me.ResultLabel.TabIndex = 3
        Me.ResultLabel.Text = "..............."
        '
        'NoteLabel
        '
        Me.NoteLabel.AutoSize = True
        Me.NoteLabel.Location = New System.Drawing.Point(1, 29)
        Me.NoteLabel.Name = "LabelNC1"
        Me.NoteLabel.Size = New System.Drawing.Size(53, 16)
        Me.NoteLabel.TabIndex = 1
        Me.NoteLabel.Text = "..............."
        '
        'SecondTextBox
        '
        Me.SecondTextBox.Location = New System.Drawing.Point(4, 48)
        Me.SecondTextBox.Name = "TextBox2"
        Me.SecondTextBox.Size = New System.Drawing.Size(240, 24)
        Me.SecondTextBox.TabIndex = 2
        '
        'ValueTextBox
        '
        Me.ValueTextBox.Location = New System.Drawing.Point(4, 101)
        Me.ValueTextBox.Name = "TextBox5"
        Me.ValueTextBox.Size = New System.Drawing.Size(240, 24)
        Me.ValueTextBox.TabIndex = 4
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(3, 143)
        Me.Button1.Name = "ButtonNC1"
        Me.Button1.Size = New System.Drawing.Size(100, 35)
        Me.Button1.TabIndex = 5
        Me.Button1.Tag = "Download_Data"
        Me.Button1.Text = "Reset"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'InnerPanel
        '
        Me.InnerPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.InnerPanel.Location = New System.Drawing.Point(5, 133)
        Me.InnerPanel.Name = "PanelNC2"
        Me.InnerPanel.Size = New System.Drawing.Size(562, 5)
        Me.InnerPanel.TabIndex = 8
        '
        'AccentPanel
        '
        Me.AccentPanel.Controls.Add(Me.MainPanel)
        Me.AccentPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.AccentPanel.Location = New System.Drawing.Point(5, 5)
        Me.AccentPanel.Name = "PanelBlueBorder3"
        Me.AccentPanel.Padding = New System.Windows.Forms.Padding(1)
        Me.AccentPanel.Size = New System.Drawing.Size(562, 128)
        Me.AccentPanel.TabIndex = 1
        '
        'MainPanel
        '
        Me.MainPanel.BackColor = System.Drawing.Color.White
        Me.MainPanel.Controls.Add(Me.HeadingPanel)
        Me.MainPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainPanel.Location = New System.Drawing.Point(1, 1)
        Me.MainPanel.Name = "PanelNC4"
        Me.MainPanel.Padding = New System.Windows.Forms.Padding(10)
        Me.MainPanel.Size = New System.Drawing.Size(560, 126)
        Me.MainPanel.TabIndex = 0
        '
        'HeadingPanel
        '
        Me.HeadingPanel.Controls.Add(Me.ThirdRadioButton)
        Me.HeadingPanel.Controls.Add(Me.FirstRadioButton)
        Me.HeadingPanel.Controls.Add(Me.SecondRadioButton)
        Me.HeadingPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeadingPanel.LabelText = "Sample Type"
        Me.HeadingPanel.Location = New System.Drawing.Point(10, 10)
        Me.HeadingPanel.Name = "PanelHeadingUnderlineTop3"
        Me.HeadingPanel.Padding = New System.Windows.Forms.Padding(0, 10, 0, 0)
        Me.HeadingPanel.Size = New System.Drawing.Size(540, 106)
        Me.HeadingPanel.TabIndex = 1
        '
        'ThirdRadioButton
        '
        Me.ThirdRadioButton.AutoSize = True
        Me.ThirdRadioButton.Location = New System.Drawing.Point(9, 27)
        Me.ThirdRadioButton.Name = "RadioButton3"
        Me.ThirdRadioButton.Size = New System.Drawing.Size(183, 20)
        Me.ThirdRadioButton.TabIndex = 1
        Me.ThirdRadioButton.TabStop = True
        Me.ThirdRadioButton.Text = "Both Samples Random"
        Me.ThirdRadioButton.UseVisualStyleBackColor = True
        '
        'FirstRadioButton
        '
        Me.FirstRadioButton.AutoSize = True
        Me.FirstRadioButton.Location = New System.Drawing.Point(9, 53)
        Me.FirstRadioButton.Name = "RadioButton2"
        Me.FirstRadioButton.Size = New System.Drawing.Size(183, 20)
        Me.FirstRadioButton.TabIndex = 2
        Me.FirstRadioButton.TabStop = True
        Me.FirstRadioButton.Text = "Random And Matched Pairs"
        Me.FirstRadioButton.UseVisualStyleBackColor = True
        '
        'SecondRadioButton
        '
        Me.SecondRadioButton.AutoSize = True
        Me.SecondRadioButton.Location = New System.Drawing.Point(9, 79)
        Me.SecondRadioButton.Name = "RadioButton1"
        Me.SecondRadioButton.Size = New System.Drawing.Size(183, 20)
        Me.SecondRadioButton.TabIndex = 3
        Me.SecondRadioButton.TabStop = True
        Me.SecondRadioButton.Text = "Matched Pairs in Both Samples"
        Me.SecondRadioButton.UseVisualStyleBackColor = True
        '
        'SummaryTabPage
        '
        Me.SummaryTabPage.Controls.Add(Me.FramePanel)
        Me.SummaryTabPage.Controls.Add(Me.Panel1)
        Me.SummaryTabPage.Controls.Add(Me.BlueBorderPanel1)
        Me.SummaryTabPage.Controls.Add(Me.Panel3)
        Me.SummaryTabPage.Controls.Add(Me.BlueBorderPanel2)
        Me.SummaryTabPage.Location = New System.Drawing.Point(4, 25)
        Me.SummaryTabPage.Name = "SummaryTabPage"
        Me.SummaryTabPage.Padding = New System.Windows.Forms.Padding(5)
        Me.SummaryTabPage.Size = New System.Drawing.Size(572, 572)
        Me.SummaryTabPage.TabIndex = 1
        Me.SummaryTabPage.Text = "Summary"
        Me.SummaryTabPage.UseVisualStyleBackColor = True
        '
        'FramePanel
        '
        Me.FramePanel.Controls.Add(Me.ContainerPanel)
        Me.FramePanel.Location = New System.Drawing.Point(289, 292)
        Me.FramePanel.Name = "FramePanel"
        Me.FramePanel.Padding = New System.Windows.Forms.Padding(1)
        Me.FramePanel.Size = New System.Drawing.Size(278, 275)
        Me.FramePanel.TabIndex = 13
        '
        'ContainerPanel
        '
        Me.ContainerPanel.BackColor = System.Drawing.Color.White
        Me.ContainerPanel.Controls.Add(Me.DetailHeadingPanel)
        Me.ContainerPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContainerPanel.Location = New System.Drawing.Point(1, 1)
        Me.ContainerPanel.Name = "ContainerPanel"
        Me.ContainerPanel.Padding = New System.Windows.Forms.Padding(10)
        Me.ContainerPanel.Size = New System.Drawing.Size(276, 273)
        Me.ContainerPanel.TabIndex = 0
        '
        'DetailHeadingPanel
        '
        Me.DetailHeadingPanel.Controls.Add(Me.TextBox5)
        Me.DetailHeadingPanel.Controls.Add(Me.Label4)
        Me.DetailHeadingPanel.Controls.Add(Me.CaptionLabel)
        Me.DetailHeadingPanel.Controls.Add(Me.DescriptionTextBox)
        Me.DetailHeadingPanel.Controls.Add(Me.HintLabel)
        Me.DetailHeadingPanel.Controls.Add(Me.Label1)
        Me.DetailHeadingPanel.Controls.Add(Me.TextBox1)
        Me.DetailHeadingPanel.Controls.Add(Me.TextBox2)
        Me.DetailHeadingPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailHeadingPanel.LabelText = "Enter Parameters"
        Me.DetailHeadingPanel.Location = New System.Drawing.Point(10, 10)
        Me.DetailHeadingPanel.Name = "PanelHeadingUnderlineTop4"
        Me.DetailHeadingPanel.Size = New System.Drawing.Size(256, 253)
        Me.DetailHeadingPanel.TabIndex = 0
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(4, 207)
        Me.TextBox5.Name = "txt_Prob1"
        Me.TextBox5.ReadOnly = True
        Me.TextBox5.Size = New System.Drawing.Size(240, 24)
        Me.TextBox5.TabIndex = 8
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(1, 188)
        Me.Label4.Name = "LabelNC3"
        Me.Label4.Size = New System.Drawing.Size(62, 16)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Sample 1"
        '
        'CaptionLabel
        '
        Me.CaptionLabel.AutoSize = True
        Me.CaptionLabel.Location = New System.Drawing.Point(1, 29)
        Me.CaptionLabel.Name = "LabelNC7"
        Me.CaptionLabel.Size = New System.Drawing.Size(62, 16)
        Me.CaptionLabel.TabIndex = 1
        Me.CaptionLabel.Text = "Sample 1"
        '
        'DescriptionTextBox
        '
        Me.DescriptionTextBox.Location = New System.Drawing.Point(4, 154)
        Me.DescriptionTextBox.Name = "txt_Size2"
        Me.DescriptionTextBox.ReadOnly = True
        Me.DescriptionTextBox.Size = New System.Drawing.Size(240, 24)
        Me.DescriptionTextBox.TabIndex = 6
        '
        'HintLabel
        '
        Me.HintLabel.AutoSize = True
        Me.HintLabel.Location = New System.Drawing.Point(1, 82)
        Me.HintLabel.Name = "LabelNC8"
        Me.HintLabel.Size = New System.Drawing.Size(62, 16)
        Me.HintLabel.TabIndex = 3
        Me.HintLabel.Text = "Sample 1"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(1, 135)
        Me.Label1.Name = "LabelNC11"
        Me.Label1.Size = New System.Drawing.Size(62, 16)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Sample 1"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(4, 101)
        Me.TextBox1.Name = "txt_Size1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(240, 24)
        Me.TextBox1.TabIndex = 4
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(4, 48)
        Me.TextBox2.Name = "txt_Prob2"
        Me.TextBox2.ReadOnly = True
        Me.TextBox2.Size = New System.Drawing.Size(240, 24)
        Me.TextBox2.TabIndex = 2
        '
        'Panel1
        '
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(284, 292)
        Me.Panel1.Name = "PanelNC7"
        Me.Panel1.Size = New System.Drawing.Size(5, 275)
        Me.Panel1.TabIndex = 15
        '
        'BlueBorderPanel1
        '
        Me.BlueBorderPanel1.Controls.Add(Me.Panel2)
        Me.BlueBorderPanel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.BlueBorderPanel1.Location = New System.Drawing.Point(5, 292)
        Me.BlueBorderPanel1.Name = "PanelBlueBorder1"
        Me.BlueBorderPanel1.Padding = New System.Windows.Forms.Padding(1)
        Me.BlueBorderPanel1.Size = New System.Drawing.Size(279, 275)
        Me.BlueBorderPanel1.TabIndex = 12
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.HeadingUnderlinePanel1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(1, 1)
        Me.Panel2.Name = "PanelNC11"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(10)
        Me.Panel2.Size = New System.Drawing.Size(277, 273)
        Me.Panel2.TabIndex = 0
        '
        'HeadingUnderlinePanel1
        '
        Me.HeadingUnderlinePanel1.Controls.Add(Me.Button2)
        Me.HeadingUnderlinePanel1.Controls.Add(Me.Label2)
        Me.HeadingUnderlinePanel1.Controls.Add(Me.Label3)
        Me.HeadingUnderlinePanel1.Controls.Add(Me.TextBox3)
        Me.HeadingUnderlinePanel1.Controls.Add(Me.TextBox4)
        Me.HeadingUnderlinePanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeadingUnderlinePanel1.LabelText = "Optional Parameters"
        Me.HeadingUnderlinePanel1.Location = New System.Drawing.Point(10, 10)
        Me.HeadingUnderlinePanel1.Name = "PanelHeadingUnderlineTop5"
        Me.HeadingUnderlinePanel1.Size = New System.Drawing.Size(257, 253)
        Me.HeadingUnderlinePanel1.TabIndex = 4
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(3, 143)
        Me.Button2.Name = "btn_GetApproxSampleSize1"
        Me.Button2.Size = New System.Drawing.Size(100, 35)
        Me.Button2.TabIndex = 5
        Me.Button2.Tag = "Download_Data"
        Me.Button2.Text = "Reset"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(1, 82)
        Me.Label2.Name = "LabelNC10"
        Me.Label2.Size = New System.Drawing.Size(53, 16)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "..............."
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(1, 29)
        Me.Label3.Name = "LabelNC9"
        Me.Label3.Size = New System.Drawing.Size(53, 16)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "..............."
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(4, 48)
        Me.TextBox3.Name = "txt_ApproxMaxOR_ZHypo"
        Me.TextBox3.Size = New System.Drawing.Size(240, 24)
        Me.TextBox3.TabIndex = 2
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(4, 101)
        Me.TextBox4.Name = "txt_ApproxMaxOR_Prevalence"
        Me.TextBox4.Size = New System.Drawing.Size(240, 24)
        Me.TextBox4.TabIndex = 4
        '
        'Panel3
        '
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(5, 287)
        Me.Panel3.Name = "PanelNC3"
        Me.Panel3.Size = New System.Drawing.Size(562, 5)
        Me.Panel3.TabIndex = 14
        '
        'BlueBorderPanel2
        '
        Me.BlueBorderPanel2.Controls.Add(Me.Panel4)
        Me.BlueBorderPanel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.BlueBorderPanel2.Location = New System.Drawing.Point(5, 5)
        Me.BlueBorderPanel2.Name = "PnlOuterBorder4"
        Me.BlueBorderPanel2.Padding = New System.Windows.Forms.Padding(1)
        Me.BlueBorderPanel2.Size = New System.Drawing.Size(562, 282)
        Me.BlueBorderPanel2.TabIndex = 11
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.White
        Me.Panel4.Controls.Add(Me.HeadingUnderlinePanel2)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(1, 1)
        Me.Panel4.Name = "PanelNC6"
        Me.Panel4.Padding = New System.Windows.Forms.Padding(10)
        Me.Panel4.Size = New System.Drawing.Size(560, 280)
        Me.Panel4.TabIndex = 0
        '
        'HeadingUnderlinePanel2
        '
        Me.HeadingUnderlinePanel2.Controls.Add(Me.RadioButton5)
        Me.HeadingUnderlinePanel2.Controls.Add(Me.RadioButton4)
        Me.HeadingUnderlinePanel2.Controls.Add(Me.RadioButton2)
        Me.HeadingUnderlinePanel2.Controls.Add(Me.RadioButton6)
        Me.HeadingUnderlinePanel2.Controls.Add(Me.RadioButton8)
        Me.HeadingUnderlinePanel2.Controls.Add(Me.RadioButton7)
        Me.HeadingUnderlinePanel2.Controls.Add(Me.RadioButton3)
        Me.HeadingUnderlinePanel2.Controls.Add(Me.RadioButton9)
        Me.HeadingUnderlinePanel2.Controls.Add(Me.RadioButton1)
        Me.HeadingUnderlinePanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeadingUnderlinePanel2.LabelText = "Sample Type"
        Me.HeadingUnderlinePanel2.Location = New System.Drawing.Point(10, 10)
        Me.HeadingUnderlinePanel2.Name = "PanelHeadingUnderlineTop6"
        Me.HeadingUnderlinePanel2.Padding = New System.Windows.Forms.Padding(0, 10, 0, 0)
        Me.HeadingUnderlinePanel2.Size = New System.Drawing.Size(540, 260)
        Me.HeadingUnderlinePanel2.TabIndex = 1
        '
        'RadioButton5
        '
        Me.RadioButton5.AutoSize = True
        Me.RadioButton5.Location = New System.Drawing.Point(9, 131)
        Me.RadioButton5.Name = "RadioButton6"
        Me.RadioButton5.Size = New System.Drawing.Size(404, 20)
        Me.RadioButton5.TabIndex = 5
        Me.RadioButton5.TabStop = True
        Me.RadioButton5.Text = "Minimum Odds Ratio for Prescribed Power and Estimated Sample Size"
        Me.RadioButton5.UseVisualStyleBackColor = True
        '
        'RadioButton4
        '
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Location = New System.Drawing.Point(9, 235)
        Me.RadioButton4.Name = "RadioButton7"
        Me.RadioButton4.Size = New System.Drawing.Size(404, 20)
        Me.RadioButton4.TabIndex = 9
        Me.RadioButton4.TabStop = True
        Me.RadioButton4.Text = "Approximate Minimum Odds Ratio for Prescribed Power and Sample Size when Numerato" & _
            "r is Unknown"
        Me.RadioButton4.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(9, 27)
        Me.RadioButton2.Name = "RadioButton8"
        Me.RadioButton2.Size = New System.Drawing.Size(404, 20)
        Me.RadioButton2.TabIndex = 1
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "Minimum Odds Ratio for Prescribed Power and Specified Sample Size"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton6
        '
        Me.RadioButton6.AutoSize = True
        Me.RadioButton6.Location = New System.Drawing.Point(9, 209)
        Me.RadioButton6.Name = "RadioButton9"
        Me.RadioButton6.Size = New System.Drawing.Size(404, 20)
        Me.RadioButton6.TabIndex = 8
        Me.RadioButton6.TabStop = True
        Me.RadioButton6.Text = "Approximate Minimum Odds Ratio for Prescribed Power and Equal Sample Sizes"
        Me.RadioButton6.UseVisualStyleBackColor = True
        '
        'RadioButton8
        '
        Me.RadioButton8.AutoSize = True
        Me.RadioButton8.Location = New System.Drawing.Point(9, 183)
        Me.RadioButton8.Name = "RadioButton10"
        Me.RadioButton8.Size = New System.Drawing.Size(404, 20)
        Me.RadioButton8.TabIndex = 7
        Me.RadioButton8.TabStop = True
        Me.RadioButton8.Text = "Approximate Minimum Odds Ratio for Prescribed Power and Equal Sample Sizes with N" & _
            "o Interaction Effect"
        Me.RadioButton8.UseVisualStyleBackColor = True
        '
        'RadioButton7
        '
        Me.RadioButton7.AutoSize = True
        Me.RadioButton7.Location = New System.Drawing.Point(9, 105)
        Me.RadioButton7.Name = "RadioButton11"
        Me.RadioButton7.Size = New System.Drawing.Size(404, 20)
        Me.RadioButton7.TabIndex = 4
        Me.RadioButton7.TabStop = True
        Me.RadioButton7.Text = "Minimum Odds Ratio for Prescribed Power and Specified Sample Sizes"
        Me.RadioButton7.UseVisualStyleBackColor = True
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Location = New System.Drawing.Point(9, 157)
        Me.RadioButton3.Name = "RadioButton4"
        Me.RadioButton3.Size = New System.Drawing.Size(404, 20)
        Me.RadioButton3.TabIndex = 6
        Me.RadioButton3.TabStop = True
        Me.RadioButton3.Text = "Minimum Sample Size for Prescribed Power and Odds Ratio - No Interaction Effect"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'RadioButton9
        '
        Me.RadioButton9.AutoSize = True
        Me.RadioButton9.Location = New System.Drawing.Point(9, 79)
        Me.RadioButton9.Name = "RadioButton5"
        Me.RadioButton9.Size = New System.Drawing.Size(404, 20)
        Me.RadioButton9.TabIndex = 3
        Me.RadioButton9.TabStop = True
        Me.RadioButton9.Text = "Minimum Sample Size for Prescribed Power and Odds Ratio"
        Me.RadioButton9.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(9, 53)
        Me.RadioButton1.Name = "RadioButton13"
        Me.RadioButton1.Size = New System.Drawing.Size(404, 20)
        Me.RadioButton1.TabIndex = 2
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "Power for Specified Odds Ratio and Specified Sample Size"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'ContentPanel
        '
        Me.ContentPanel.Controls.Add(Me.AddToFavButton)
        Me.ContentPanel.Controls.Add(Me.ActionButton)
        Me.ContentPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ContentPanel.Location = New System.Drawing.Point(5, 651)
        Me.ContentPanel.Name = "PanelNC14"
        Me.ContentPanel.Size = New System.Drawing.Size(602, 45)
        Me.ContentPanel.TabIndex = 1
        '
        'AddToFavButton
        '
        Me.AddToFavButton.BackColor = System.Drawing.Color.Transparent
        Me.AddToFavButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.AddToFavButton.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.AddToFavButton.FlatAppearance.BorderSize = 0
        Me.AddToFavButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.AddToFavButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.AddToFavButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.AddToFavButton.Image = Global.Charting.ImageResources.Procs_Favorites_Add
        Me.AddToFavButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.AddToFavButton.Location = New System.Drawing.Point(0, 5)
        Me.AddToFavButton.Name = "ButtonOrange1"
        Me.AddToFavButton.Size = New System.Drawing.Size(155, 35)
        Me.AddToFavButton.TabIndex = 1
        Me.AddToFavButton.Tag = ""
        Me.AddToFavButton.Text = "Add to Favorites"
        Me.AddToFavButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTipControl.SetToolTip(Me.AddToFavButton, "Add this analysis to Favorites")
        Me.AddToFavButton.UseVisualStyleBackColor = True
        '
        'ActionButton
        '
        Me.ActionButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ActionButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ActionButton.Location = New System.Drawing.Point(502, 5)
        Me.ActionButton.Margin = New System.Windows.Forms.Padding(5)
        Me.ActionButton.Name = "ButtonNC10"
        Me.ActionButton.Size = New System.Drawing.Size(100, 35)
        Me.ActionButton.TabIndex = 2
        Me.ActionButton.Tag = "Cancel"
        Me.ActionButton.Text = "Close"
        Me.ActionButton.UseVisualStyleBackColor = True
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.PdfButton)
        Me.Panel7.Controls.Add(Me.HelpButton)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel7.Location = New System.Drawing.Point(5, 0)
        Me.Panel7.Name = "PanelNC13"
        Me.Panel7.Padding = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Panel7.Size = New System.Drawing.Size(602, 28)
        Me.Panel7.TabIndex = 2
        '
        'PdfButton
        '
        Me.PdfButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PdfButton.BackColor = System.Drawing.Color.Transparent
        Me.PdfButton.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PdfButton.FlatAppearance.BorderSize = 0
        Me.PdfButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.PdfButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.PdfButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.PdfButton.Image = Global.Charting.ImageResources.HelpPDF_Small
        Me.PdfButton.Location = New System.Drawing.Point(550, 1)
        Me.PdfButton.Name = "ButtonOrange2"
        Me.PdfButton.Size = New System.Drawing.Size(26, 26)
        Me.PdfButton.TabIndex = 6
        Me.ToolTipControl.SetToolTip(Me.PdfButton, "Help PDF File")
        Me.PdfButton.UseVisualStyleBackColor = True
        '
        'HelpButton
        '
        Me.HelpButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpButton.BackColor = System.Drawing.Color.Transparent
        Me.HelpButton.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.HelpButton.FlatAppearance.BorderSize = 0
        Me.HelpButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.HelpButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.HelpButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.HelpButton.Image = Global.Charting.ImageResources.Help_Small
        Me.HelpButton.Location = New System.Drawing.Point(576, 1)
        Me.HelpButton.Name = "ButtonOrange3"
        Me.HelpButton.Size = New System.Drawing.Size(26, 26)
        Me.HelpButton.TabIndex = 7
        Me.ToolTipControl.SetToolTip(Me.HelpButton, "Help on the current topic")
        Me.HelpButton.UseVisualStyleBackColor = True
        '
        'OddsRatioFrm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CancelButton = Me.ActionButton
        Me.ClientSize = New System.Drawing.Size(612, 696)
        Me.Controls.Add(Me.FormBackPanel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "OddsRatioFrm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Two-Sample Odds Ratio Tests (Proportions)"
        Me.FormBackPanel.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.BlueBorderPanel.ResumeLayout(False)
        Me.TopPanel.ResumeLayout(False)
        Me.LeftPanel.ResumeLayout(False)
        Me.OptionsTabs.ResumeLayout(False)
        Me.ResultsTabPage.ResumeLayout(False)
        Me.SecondBluePanel.ResumeLayout(False)
        Me.FooterPanel.ResumeLayout(False)
        Me.TopHeadingPanel.ResumeLayout(False)
        Me.TopHeadingPanel.PerformLayout()
        Me.SidePanel.ResumeLayout(False)
        Me.BottomPanel.ResumeLayout(False)
        Me.SubHeadingPanel.ResumeLayout(False)
        Me.SubHeadingPanel.PerformLayout()
        Me.AccentPanel.ResumeLayout(False)
        Me.MainPanel.ResumeLayout(False)
        Me.HeadingPanel.ResumeLayout(False)
        Me.HeadingPanel.PerformLayout()
        Me.SummaryTabPage.ResumeLayout(False)
        Me.FramePanel.ResumeLayout(False)
        Me.ContainerPanel.ResumeLayout(False)
        Me.DetailHeadingPanel.ResumeLayout(False)
        Me.DetailHeadingPanel.PerformLayout()
        Me.BlueBorderPanel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.HeadingUnderlinePanel1.ResumeLayout(False)
        Me.HeadingUnderlinePanel1.PerformLayout()
        Me.BlueBorderPanel2.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.HeadingUnderlinePanel2.ResumeLayout(False)
        Me.HeadingUnderlinePanel2.PerformLayout()
        Me.ContentPanel.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FormBackPanel As Global.Controls.PanelFormBack
    Friend WithEvents Panel5 As Global.Controls.PanelNC
    Friend WithEvents Panel6 As Global.Controls.PanelNC
    Friend WithEvents BlueBorderPanel As Global.Controls.PanelBlueBorder
    Friend WithEvents TopPanel As Global.Controls.PanelNC
    Friend WithEvents LeftPanel As Global.Controls.PanelNC
    Friend WithEvents OptionsTabs As Global.Controls.TabControlNC
    Friend WithEvents ResultsTabPage As System.Windows.Forms.TabPage
    Friend WithEvents SecondBluePanel As Global.Controls.PanelBlueBorder
    Friend WithEvents FooterPanel As Global.Controls.PanelNC
    Friend WithEvents TopHeadingPanel As Global.Controls.PanelHeadingUnderlineTop
    Friend WithEvents FooterLabel As Global.Controls.LabelNC
    Friend WithEvents LowerTextBox As Global.Controls.TextBoxNC
    Friend WithEvents SubtitleLabel As Global.Controls.LabelNC
    Friend WithEvents TitleLabel As Global.Controls.LabelNC
    Friend WithEvents UpperTextBox As Global.Controls.TextBoxNC
    Friend WithEvents InputTextBox As Global.Controls.TextBoxNC
    Friend WithEvents InnerPanelTwo As Global.Controls.PanelNC
    Friend WithEvents SidePanel As Global.Controls.PanelBlueBorder
    Friend WithEvents BottomPanel As Global.Controls.PanelNC
    Friend WithEvents SubHeadingPanel As Global.Controls.PanelHeadingUnderlineTop
    Friend WithEvents ResultLabel As Global.Controls.LabelNC
    Friend WithEvents NoteLabel As Global.Controls.LabelNC
    Friend WithEvents SecondTextBox As Global.Controls.TextBoxNC
    Friend WithEvents ValueTextBox As Global.Controls.TextBoxNC
    Friend WithEvents Button1 As Global.Controls.ButtonNC
    Friend WithEvents InnerPanel As Global.Controls.PanelNC
    Friend WithEvents AccentPanel As Global.Controls.PanelBlueBorder
    Friend WithEvents MainPanel As Global.Controls.PanelNC
    Friend WithEvents HeadingPanel As Global.Controls.PanelHeadingUnderlineTop
    Friend WithEvents ThirdRadioButton As Global.Controls.RadioButtonNC
    Friend WithEvents FirstRadioButton As Global.Controls.RadioButtonNC
    Friend WithEvents SecondRadioButton As Global.Controls.RadioButtonNC
    Friend WithEvents SummaryTabPage As System.Windows.Forms.TabPage
    Friend WithEvents FramePanel As Global.Controls.PanelBlueBorder
    Friend WithEvents ContainerPanel As Global.Controls.PanelNC
    Friend WithEvents DetailHeadingPanel As Global.Controls.PanelHeadingUnderlineTop
    Friend WithEvents TextBox5 As Global.Controls.TextBoxNC
    Friend WithEvents Label4 As Global.Controls.LabelNC
    Friend WithEvents CaptionLabel As Global.Controls.LabelNC
    Friend WithEvents DescriptionTextBox As Global.Controls.TextBoxNC
    Friend WithEvents HintLabel As Global.Controls.LabelNC
    Friend WithEvents Label1 As Global.Controls.LabelNC
    Friend WithEvents TextBox1 As Global.Controls.TextBoxNC
    Friend WithEvents TextBox2 As Global.Controls.TextBoxNC
    Friend WithEvents Panel1 As Global.Controls.PanelNC
    Friend WithEvents BlueBorderPanel1 As Global.Controls.PanelBlueBorder
    Friend WithEvents Panel2 As Global.Controls.PanelNC
    Friend WithEvents HeadingUnderlinePanel1 As Global.Controls.PanelHeadingUnderlineTop
    Friend WithEvents Button2 As Global.Controls.ButtonNC
    Friend WithEvents Label2 As Global.Controls.LabelNC
    Friend WithEvents Label3 As Global.Controls.LabelNC
    Friend WithEvents TextBox3 As Global.Controls.TextBoxNC
    Friend WithEvents TextBox4 As Global.Controls.TextBoxNC
    Friend WithEvents Panel3 As Global.Controls.PanelNC
    Friend WithEvents BlueBorderPanel2 As Global.Controls.PanelBlueBorder
    Friend WithEvents Panel4 As Global.Controls.PanelNC
    Friend WithEvents HeadingUnderlinePanel2 As Global.Controls.PanelHeadingUnderlineTop
    Friend WithEvents RadioButton5 As Global.Controls.RadioButtonNC
    Friend WithEvents RadioButton4 As Global.Controls.RadioButtonNC
    Friend WithEvents RadioButton2 As Global.Controls.RadioButtonNC
    Friend WithEvents RadioButton6 As Global.Controls.RadioButtonNC
    Friend WithEvents RadioButton8 As Global.Controls.RadioButtonNC
    Friend WithEvents RadioButton7 As Global.Controls.RadioButtonNC
    Friend WithEvents RadioButton3 As Global.Controls.RadioButtonNC
    Friend WithEvents RadioButton9 As Global.Controls.RadioButtonNC
    Friend WithEvents RadioButton1 As Global.Controls.RadioButtonNC
    Friend WithEvents ContentPanel As Global.Controls.PanelNC
    Friend WithEvents AddToFavButton As Global.Controls.ButtonOrange
    Friend WithEvents ActionButton As Global.Controls.ButtonNC
    Friend WithEvents Panel7 As Global.Controls.PanelNC
    Friend WithEvents PdfButton As Global.Controls.ButtonOrange
    Friend Shadows WithEvents HelpButton As Global.Controls.ButtonOrange
    Friend WithEvents ToolTipControl As Global.Controls.ToolTipNC
End Class
End Namespace
