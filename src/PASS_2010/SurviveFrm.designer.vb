Namespace PASS_2010
Partial Class SurviveFrm
    Inherits System.Windows.Forms.Form


    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SurviveFrm))
        Me.FormBackPanel = New Global.Controls.PanelFormBack
        Me.MainSplitter = New System.Windows.Forms.SplitContainer
        Me.BlueBorderPanel = New Global.Controls.PanelBlueBorder
        Me.ToolbarPanel = New Global.Controls.PanelNC
        Me.StatusPanel = New Global.Controls.PanelNC
        Me.PageTabs = New Global.Controls.TabControlNC
        Me.FirstTabPage = New System.Windows.Forms.TabPage
        Me.LowerBorderPanel = New Global.Controls.PanelBlueBorder
        Me.BodyPanel = New Global.Controls.PanelNC
        Me.HeadingUnderlinePanel = New Global.Controls.PanelHeadingUnderlineTop
        Me.BackButton = New Global.Controls.ButtonNC
        Me.MiddleHeadingLine = New Global.Controls.HeadingLine
        Me.SubtitleLabel = New Global.Controls.LabelNC
        Me.TopHeadingLine = New Global.Controls.HeadingLine
        Me.BottomHeadingLine = New Global.Controls.HeadingLine
        Me.ErrorMessageLabel = New Global.Controls.LabelNC
        Me.InfoLabel = New Global.Controls.LabelNC
        Me.ValueTextBox = New Global.Controls.TextBoxNC
        Me.TitleTextBox = New Global.Controls.TextBoxNC
        Me.StatusLabel = New Global.Controls.LabelNC
        Me.CountLabel = New Global.Controls.LabelNC
        Me.UserTextBox = New Global.Controls.TextBoxNC
        Me.SummaryLabel = New Global.Controls.LabelNC
        Me.PasswordTextBox = New Global.Controls.TextBoxNC
        Me.ResultLabel = New Global.Controls.LabelNC
        Me.FilterTextBox = New Global.Controls.TextBoxNC
        Me.DescriptionLabel = New Global.Controls.LabelNC
        Me.SearchInputBox = New Global.Controls.TextBoxNC
        Me.AddressTextBox = New Global.Controls.TextBoxNC
        Me.PhoneLabel = New Global.Controls.LabelNC
        Me.CommentTextBox = New Global.Controls.TextBoxNC
        Me.ErrorLabel = New Global.Controls.LabelNC
        Me.SearchTextBox = New Global.Controls.TextBoxNC
        Me.WarningLabel = New Global.Controls.LabelNC
        Me.HintLabel = New Global.Controls.LabelNC
        Me.CodeTextBox = New Global.Controls.TextBoxNC
        Me.NameTextBox = New Global.Controls.TextBoxNC
        Me.NoteTextBox = New Global.Controls.TextBoxNC
        Me.CaptionLabel = New Global.Controls.LabelNC
        Me.EmailTextBox = New Global.Controls.TextBoxNC
        Me.FooterPanel = New Global.Controls.PanelNC
        Me.AccentBorderPanel = New Global.Controls.PanelBlueBorder
        Me.SidebarPanel = New Global.Controls.PanelNC
        Me.TopHeadingUnderline = New Global.Controls.PanelHeadingUnderlineTop
        Me.TitleLabel = New Global.Controls.LabelNC
        Me.ResultsTab = New System.Windows.Forms.TabPage
        Me.BlueBorderPanel2 = New Global.Controls.PanelBlueBorder
        Me.MainPanel = New Global.Controls.PanelNC
        Me.HeadingUnderlinePanel2 = New Global.Controls.PanelHeadingUnderlineTop
        Me.UnitLabel = New Global.Controls.LabelNC
        Me.TitleLabel2 = New Global.Controls.LabelNC
        Me.NameTextBox2 = New Global.Controls.TextBoxNC
        Me.DescriptionLabel2 = New Global.Controls.LabelNC
        Me.NextButton = New Global.Controls.ButtonNC
        Me.CodeTextBox2 = New Global.Controls.TextBoxNC
        Me.ValueLabel = New Global.Controls.LabelNC
        Me.AmountTextBox = New Global.Controls.TextBoxNC
        Me.NoteLabel = New Global.Controls.LabelNC
        Me.DateTextBox = New Global.Controls.TextBoxNC
        Me.TotalTextBox = New Global.Controls.TextBoxNC
        Me.ContentPanel = New Global.Controls.PanelNC
        Me.AccentPanel = New Global.Controls.PanelBlueBorder
        Me.FooterPanel2 = New Global.Controls.PanelNC
        Me.SecondHeadingPanel = New Global.Controls.PanelHeadingUnderlineTop
        Me.SubtitleLabel2 = New Global.Controls.LabelNC
        Me.SideBorderPanel = New Global.Controls.PanelBlueBorder
        Me.SidePanel = New Global.Controls.PanelNC
        Me.NotesBox = New System.Windows.Forms.RichTextBox
        Me.TopPanel = New Global.Controls.PanelNC
        Me.SubmitButton = New Global.Controls.ButtonOrange
        Me.ActionButton = New Global.Controls.ButtonNC
        Me.ButtonPanel = New Global.Controls.PanelNC
        Me.CancelButton = New Global.Controls.ButtonOrange
        Me.PrintButton = New Global.Controls.ButtonOrange
        Me.HelpToolTip = New Global.Controls.ToolTipNC
        Me.FormBackPanel.SuspendLayout()
        Me.MainSplitter.Panel1.SuspendLayout()
        Me.MainSplitter.Panel2.SuspendLayout()
        Me.MainSplitter.SuspendLayout()
        Me.BlueBorderPanel.SuspendLayout()
        Me.ToolbarPanel.SuspendLayout()
        Me.StatusPanel.SuspendLayout()
        Me.PageTabs.SuspendLayout()
        Me.FirstTabPage.SuspendLayout()
        Me.LowerBorderPanel.SuspendLayout()
        Me.BodyPanel.SuspendLayout()
        Me.HeadingUnderlinePanel.SuspendLayout()
        Me.AccentBorderPanel.SuspendLayout()
        Me.SidebarPanel.SuspendLayout()
        Me.TopHeadingUnderline.SuspendLayout()
        Me.ResultsTab.SuspendLayout()
        Me.BlueBorderPanel2.SuspendLayout()
        Me.MainPanel.SuspendLayout()
        Me.HeadingUnderlinePanel2.SuspendLayout()
        Me.AccentPanel.SuspendLayout()
        Me.FooterPanel2.SuspendLayout()
        Me.SecondHeadingPanel.SuspendLayout()
        Me.SideBorderPanel.SuspendLayout()
        Me.SidePanel.SuspendLayout()
        Me.TopPanel.SuspendLayout()
        Me.ButtonPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'FormBackPanel
        '
        Me.FormBackPanel.Controls.Add(Me.MainSplitter)
        Me.FormBackPanel.Controls.Add(Me.TopPanel)
        Me.FormBackPanel.Controls.Add(Me.ButtonPanel)
        Me.FormBackPanel.Location = New System.Drawing.Point(0, 0)
        Me.FormBackPanel.Name = "PanelFormBack"
        Me.FormBackPanel.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.FormBackPanel.Size = New System.Drawing.Size(754, 775)
        Me.FormBackPanel.TabIndex = 0
        '
        'MainSplitter
        '
        Me.MainSplitter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainSplitter.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.MainSplitter.Location = New System.Drawing.Point(5, 28)
        Me.MainSplitter.Name = "SplitContainer1"
        '
        'MainSplitter.Panel1
        '
        Me.MainSplitter.Panel1.AutoScroll = True
        Me.MainSplitter.Panel1.Controls.Add(Me.BlueBorderPanel)
        Me.MainSplitter.Panel1MinSize = 0
        '
        'MainSplitter.Panel2
        '
        Me.MainSplitter.Panel2.Controls.Add(Me.SideBorderPanel)
        Me.MainSplitter.Panel2MinSize = 0
        Me.MainSplitter.Size = New System.Drawing.Size(744, 702)
        Me.MainSplitter.SplitterDistance = 520
        Me.MainSplitter.SplitterWidth = 5
        Me.MainSplitter.TabIndex = 0
        '
        'BlueBorderPanel
        '
        Me.BlueBorderPanel.Controls.Add(Me.ToolbarPanel)
        Me.BlueBorderPanel.Location = New System.Drawing.Point(0, 0)
        Me.BlueBorderPanel.Name = "PanelBlueBorder1"
        Me.BlueBorderPanel.Padding = New System.Windows.Forms.Padding(1)
        Me.BlueBorderPanel.Size = New System.Drawing.Size(520, 702)
        Me.BlueBorderPanel.TabIndex = 1
        '
        'ToolbarPanel
        '
        Me.ToolbarPanel.AutoScroll = True
        Me.ToolbarPanel.BackColor = System.Drawing.Color.White
        Me.ToolbarPanel.Controls.Add(Me.StatusPanel)
        Me.ToolbarPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolbarPanel.Location = New System.Drawing.Point(1, 1)
        Me.ToolbarPanel.Name = "PanelNC5"
        Me.ToolbarPanel.Size = New System.Drawing.Size(518, 700)
        Me.ToolbarPanel.TabIndex = 1
        '
        'StatusPanel
        '
        Me.StatusPanel.AutoScroll = True
        Me.StatusPanel.Controls.Add(Me.PageTabs)
        Me.StatusPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.StatusPanel.Location = New System.Drawing.Point(0, 0)
        Me.StatusPanel.Name = "PanelNC6"
        Me.StatusPanel.Padding = New System.Windows.Forms.Padding(10)
        Me.StatusPanel.Size = New System.Drawing.Size(518, 700)
        Me.StatusPanel.TabIndex = 0
        '
        'PageTabs
        '
        Me.PageTabs.Controls.Add(Me.FirstTabPage)
        Me.PageTabs.Controls.Add(Me.ResultsTab)
        Me.PageTabs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PageTabs.Location = New System.Drawing.Point(10, 10)
        Me.PageTabs.Margin = New System.Windows.Forms.Padding(5)
        Me.PageTabs.Multiline = True
        Me.PageTabs.Name = "TabControlNC1"
        Me.PageTabs.SelectedIndex = 0
        Me.PageTabs.Size = New System.Drawing.Size(498, 680)
        Me.PageTabs.TabIndex = 0
        '
        'FirstTabPage
        '
        Me.FirstTabPage.Controls.Add(Me.LowerBorderPanel)
        Me.FirstTabPage.Controls.Add(Me.FooterPanel)
        Me.FirstTabPage.Controls.Add(Me.AccentBorderPanel)
        Me.FirstTabPage.Location = New System.Drawing.Point(4, 25)
        Me.FirstTabPage.Name = "TabPage1"
        Me.FirstTabPage.Padding = New System.Windows.Forms.Padding(5)
        Me.FirstTabPage.Size = New System.Drawing.Size(490, 651)
        Me.FirstTabPage.TabIndex = 3
        Me.FirstTabPage.Text = "TabPage1"
        Me.FirstTabPage.UseVisualStyleBackColor = True
        '
        'LowerBorderPanel
        '
        Me.LowerBorderPanel.Controls.Add(Me.BodyPanel)
        Me.LowerBorderPanel.Location = New System.Drawing.Point(5, 121)
        Me.LowerBorderPanel.Name = "PanelBlueBorder2"
        Me.LowerBorderPanel.Padding = New System.Windows.Forms.Padding(1)
        Me.LowerBorderPanel.Size = New System.Drawing.Size(480, 525)
        Me.LowerBorderPanel.TabIndex = 2
        '
        'BodyPanel
        '
        Me.BodyPanel.BackColor = System.Drawing.Color.White
        Me.BodyPanel.Controls.Add(Me.HeadingUnderlinePanel)
        Me.BodyPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BodyPanel.Location = New System.Drawing.Point(1, 1)
        Me.BodyPanel.Name = "PanelNC1"
        Me.BodyPanel.Padding = New System.Windows.Forms.Padding(10)
        Me.BodyPanel.Size = New System.Drawing.Size(478, 523)
        Me.BodyPanel.TabIndex = 0
        '
        'HeadingUnderlinePanel
        '
        Me.HeadingUnderlinePanel.Controls.Add(Me.BackButton)
        Me.HeadingUnderlinePanel.Controls.Add(Me.MiddleHeadingLine)
        Me.HeadingUnderlinePanel.Controls.Add(Me.SubtitleLabel)
        Me.HeadingUnderlinePanel.Controls.Add(Me.TopHeadingLine)
        Me.HeadingUnderlinePanel.Controls.Add(Me.BottomHeadingLine)
        Me.HeadingUnderlinePanel.Controls.Add(Me.ErrorMessageLabel)
        Me.HeadingUnderlinePanel.Controls.Add(Me.InfoLabel)
        Me.HeadingUnderlinePanel.Controls.Add(Me.ValueTextBox)
        Me.HeadingUnderlinePanel.Controls.Add(Me.TitleTextBox)
        Me.HeadingUnderlinePanel.Controls.Add(Me.StatusLabel)
        Me.HeadingUnderlinePanel.Controls.Add(Me.CountLabel)
        Me.HeadingUnderlinePanel.Controls.Add(Me.UserTextBox)
        Me.HeadingUnderlinePanel.Controls.Add(Me.SummaryLabel)
        Me.HeadingUnderlinePanel.Controls.Add(Me.PasswordTextBox)
        Me.HeadingUnderlinePanel.Controls.Add(Me.ResultLabel)
        Me.HeadingUnderlinePanel.Controls.Add(Me.FilterTextBox)
        Me.HeadingUnderlinePanel.Controls.Add(Me.DescriptionLabel)
        Me.HeadingUnderlinePanel.Controls.Add(Me.SearchInputBox)
        Me.HeadingUnderlinePanel.Controls.Add(Me.AddressTextBox)
        Me.HeadingUnderlinePanel.Controls.Add(Me.PhoneLabel)
        Me.HeadingUnderlinePanel.Controls.Add(Me.CommentTextBox)
        Me.HeadingUnderlinePanel.Controls.Add(Me.ErrorLabel)
        Me.HeadingUnderlinePanel.Controls.Add(Me.SearchTextBox)
        Me.HeadingUnderlinePanel.Controls.Add(Me.WarningLabel)
        Me.HeadingUnderlinePanel.Controls.Add(Me.HintLabel)
        Me.HeadingUnderlinePanel.Controls.Add(Me.CodeTextBox)
        Me.HeadingUnderlinePanel.Controls.Add(Me.NameTextBox)
        Me.HeadingUnderlinePanel.Controls.Add(Me.NoteTextBox)
        Me.HeadingUnderlinePanel.Controls.Add(Me.CaptionLabel)
        Me.HeadingUnderlinePanel.Controls.Add(Me.EmailTextBox)
        Me.HeadingUnderlinePanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeadingUnderlinePanel.LabelText = "TabPage1"
        Me.HeadingUnderlinePanel.Location = New System.Drawing.Point(10, 10)
        Me.HeadingUnderlinePanel.Name = "PanelHeadingUnderlineTop1"
        Me.HeadingUnderlinePanel.Padding = New System.Windows.Forms.Padding(3, 10, 3, 0)
        Me.HeadingUnderlinePanel.Size = New System.Drawing.Size(458, 503)
        Me.HeadingUnderlinePanel.TabIndex = 2
        '
        'BackButton
        '
        Me.BackButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BackButton.Location = New System.Drawing.Point(3, 462)
        Me.BackButton.Margin = New System.Windows.Forms.Padding(5)
        Me.BackButton.Name = "ButtonNC3"
        Me.BackButton.Size = New System.Drawing.Size(91, 35)
        Me.BackButton.TabIndex = 30
        Me.BackButton.Tag = "249"
        Me.BackButton.Text = "Save"
        Me.HelpToolTip.SetToolTip(Me.BackButton, "Save the selected item and close this form.")
        Me.BackButton.UseVisualStyleBackColor = True
        '
        'MiddleHeadingLine
        '
        Me.MiddleHeadingLine.LabelText = "Salary before Retirement"
        Me.MiddleHeadingLine.Location = New System.Drawing.Point(4, 70)
        Me.MiddleHeadingLine.Name = "HeadingLine1"
        Me.MiddleHeadingLine.Size = New System.Drawing.Size(212, 16)
        Me.MiddleHeadingLine.TabIndex = 28
        '
        'SubtitleLabel
        '
        Me.SubtitleLabel.AutoSize = True
        Me.SubtitleLabel.Location = New System.Drawing.Point(1, 29)
        Me.SubtitleLabel.Name = "LabelNC4"
        Me.SubtitleLabel.Size = New System.Drawing.Size(165, 16)
        Me.SubtitleLabel.TabIndex = 1
        Me.SubtitleLabel.Text = "Survive Occupation (Code):"
        '
        'TopHeadingLine
        '
        Me.TopHeadingLine.LabelText = "Salary after Retirement"
        Me.TopHeadingLine.Location = New System.Drawing.Point(242, 70)
        Me.TopHeadingLine.Name = "HeadingLine2"
        Me.TopHeadingLine.Size = New System.Drawing.Size(212, 16)
        Me.TopHeadingLine.TabIndex = 29
        '
        'BottomHeadingLine
        '
        Me.BottomHeadingLine.LabelText = "Realationship between Survive and Remain Occupation's Reason"
        Me.BottomHeadingLine.Location = New System.Drawing.Point(4, 318)
        Me.BottomHeadingLine.Name = "HeadingLine5"
        Me.BottomHeadingLine.Size = New System.Drawing.Size(450, 16)
        Me.BottomHeadingLine.TabIndex = 27
        '
        'ErrorMessageLabel
        '
        Me.ErrorMessageLabel.AutoSize = True
        Me.ErrorMessageLabel.Location = New System.Drawing.Point(239, 255)
        Me.ErrorMessageLabel.Name = "Label15"
        Me.ErrorMessageLabel.Size = New System.Drawing.Size(176, 16)
        Me.ErrorMessageLabel.TabIndex = 17
        Me.ErrorMessageLabel.Text = "Average Daily Pay Hours:"
        '
        'InfoLabel
        '
        Me.InfoLabel.AutoSize = True
        Me.InfoLabel.Location = New System.Drawing.Point(1, 255)
        Me.InfoLabel.Name = "Label11"
        Me.InfoLabel.Size = New System.Drawing.Size(176, 16)
        Me.InfoLabel.TabIndex = 15
        Me.InfoLabel.Text = "Average Daily Pay Rates:"
        '
        'ValueTextBox
        '
        Me.ValueTextBox.Location = New System.Drawing.Point(4, 274)
        Me.ValueTextBox.Name = "TextboxSurCode"
        Me.ValueTextBox.Size = New System.Drawing.Size(212, 24)
        Me.ValueTextBox.TabIndex = 16
        Me.ValueTextBox.Tag = "0"
        '
        'TitleTextBox
        '
        Me.TitleTextBox.Location = New System.Drawing.Point(242, 274)
        Me.TitleTextBox.Name = "TextboxSurTitle"
        Me.TitleTextBox.Size = New System.Drawing.Size(212, 24)
        Me.TitleTextBox.TabIndex = 18
        Me.TitleTextBox.Tag = "7"
        '
        'StatusLabel
        '
        Me.StatusLabel.AutoSize = True
        Me.StatusLabel.Location = New System.Drawing.Point(1, 202)
        Me.StatusLabel.Name = "LblMRSN"
        Me.StatusLabel.Size = New System.Drawing.Size(152, 16)
        Me.StatusLabel.TabIndex = 11
        Me.StatusLabel.Text = "Monthly Regular Salary:"
        '
        'CountLabel
        '
        Me.CountLabel.AutoSize = True
        Me.CountLabel.Location = New System.Drawing.Point(239, 202)
        Me.CountLabel.Name = "LblYRSN"
        Me.CountLabel.Size = New System.Drawing.Size(152, 16)
        Me.CountLabel.TabIndex = 13
        Me.CountLabel.Text = "Yearly Regular Salary:"
        '
        'UserTextBox
        '
        Me.UserTextBox.Location = New System.Drawing.Point(4, 221)
        Me.UserTextBox.Name = "TextboxADP"
        Me.UserTextBox.Size = New System.Drawing.Size(212, 24)
        Me.UserTextBox.TabIndex = 12
        Me.UserTextBox.Tag = "5"
        '
        'SummaryLabel
        '
        Me.SummaryLabel.AutoSize = True
        Me.SummaryLabel.Location = New System.Drawing.Point(1, 96)
        Me.SummaryLabel.Name = "LabelNC19"
        Me.SummaryLabel.Size = New System.Drawing.Size(122, 16)
        Me.SummaryLabel.TabIndex = 3
        Me.SummaryLabel.Text = "Monthly Regular Day:"
        '
        'PasswordTextBox
        '
        Me.PasswordTextBox.Location = New System.Drawing.Point(242, 221)
        Me.PasswordTextBox.Name = "TextboxADYRDS"
        Me.PasswordTextBox.Size = New System.Drawing.Size(212, 24)
        Me.PasswordTextBox.TabIndex = 14
        Me.PasswordTextBox.Tag = "6"
        '
        'ResultLabel
        '
        Me.ResultLabel.AutoSize = True
        Me.ResultLabel.Location = New System.Drawing.Point(239, 96)
        Me.ResultLabel.Name = "LabelNC18"
        Me.ResultLabel.Size = New System.Drawing.Size(122, 16)
        Me.ResultLabel.TabIndex = 5
        Me.ResultLabel.Text = "Yearly Regular Day:"
        '
        'FilterTextBox
        '
        Me.FilterTextBox.Location = New System.Drawing.Point(4, 115)
        Me.FilterTextBox.Name = "TextboxADMRDS"
        Me.FilterTextBox.Size = New System.Drawing.Size(212, 24)
        Me.FilterTextBox.TabIndex = 4
        Me.FilterTextBox.Tag = "1"
        '
        'DescriptionLabel
        '
        Me.DescriptionLabel.AutoSize = True
        Me.DescriptionLabel.Location = New System.Drawing.Point(239, 397)
        Me.DescriptionLabel.Name = "LabelNC16"
        Me.DescriptionLabel.Size = New System.Drawing.Size(209, 16)
        Me.DescriptionLabel.TabIndex = 25
        Me.DescriptionLabel.Text = "Remain Occupation's Pay Hours:"
        '
        'SearchInputBox
        '
        Me.SearchInputBox.Location = New System.Drawing.Point(242, 115)
        Me.SearchInputBox.Name = "TextboxADP2"
        Me.SearchInputBox.Size = New System.Drawing.Size(212, 24)
        Me.SearchInputBox.TabIndex = 6
        Me.SearchInputBox.Tag = "2"
        '
        'AddressTextBox
        '
        Me.AddressTextBox.Location = New System.Drawing.Point(242, 416)
        Me.AddressTextBox.Name = Global.Charting.StringTable5.GetResourceId(299009)
        Me.AddressTextBox.Size = New System.Drawing.Size(212, 24)
        Me.AddressTextBox.TabIndex = 26
        Me.AddressTextBox.Tag = Global.Charting.StringTable5.GetResourceId(299022)
        '
        'PhoneLabel
        '
        Me.PhoneLabel.AutoSize = True
        Me.PhoneLabel.Location = New System.Drawing.Point(1, 397)
        Me.PhoneLabel.Name = "LblMROP"
        Me.PhoneLabel.Size = New System.Drawing.Size(209, 16)
        Me.PhoneLabel.TabIndex = 23
        Me.PhoneLabel.Text = "Remain Occupation's Pay Rates:"
        '
        'CommentTextBox
        '
        Me.CommentTextBox.Location = New System.Drawing.Point(4, 416)
        Me.CommentTextBox.Name = "TextboxADYROP"
        Me.CommentTextBox.Size = New System.Drawing.Size(212, 24)
        Me.CommentTextBox.TabIndex = 24
        Me.CommentTextBox.Tag = "17"
        '
        'ErrorLabel
        '
        Me.ErrorLabel.AutoSize = True
        Me.ErrorLabel.Location = New System.Drawing.Point(239, 344)
        Me.ErrorLabel.Name = "LblYROP"
        Me.ErrorLabel.Size = New System.Drawing.Size(192, 16)
        Me.ErrorLabel.TabIndex = 21
        Me.ErrorLabel.Text = "Remain Occupation's Code:"
        '
        'SearchTextBox
        '
        Me.SearchTextBox.Location = New System.Drawing.Point(242, 363)
        Me.SearchTextBox.Name = "TextboxADMROP"
        Me.SearchTextBox.Size = New System.Drawing.Size(212, 24)
        Me.SearchTextBox.TabIndex = 22
        Me.SearchTextBox.Tag = "16"
        '
        'WarningLabel
        '
        Me.WarningLabel.AutoSize = True
        Me.WarningLabel.Location = New System.Drawing.Point(1, 149)
        Me.WarningLabel.Name = "LabelNC34"
        Me.WarningLabel.Size = New System.Drawing.Size(215, 16)
        Me.WarningLabel.TabIndex = 7
        Me.WarningLabel.Text = "First Day of Survive Occupation:"
        '
        'HintLabel
        '
        Me.HintLabel.AutoSize = True
        Me.HintLabel.Location = New System.Drawing.Point(239, 149)
        Me.HintLabel.Name = Global.Charting.StringTable5.GetResourceId(2742)
        Me.HintLabel.Size = New System.Drawing.Size(215, 16)
        Me.HintLabel.TabIndex = 9
        Me.HintLabel.Text = Global.Charting.StringTable5.GetResourceId(299274)
        '
        'CodeTextBox
        '
        Me.CodeTextBox.Location = New System.Drawing.Point(4, 168)
        Me.CodeTextBox.Name = "TextboxADP3"
        Me.CodeTextBox.Size = New System.Drawing.Size(212, 24)
        Me.CodeTextBox.TabIndex = 8
        Me.CodeTextBox.Tag = "3"
        '
        'NameTextBox
        '
        Me.NameTextBox.Location = New System.Drawing.Point(172, 26)
        Me.NameTextBox.Name = Global.Charting.StringTable5.GetResourceId(299365)
        Me.NameTextBox.Size = New System.Drawing.Size(137, 24)
        Me.NameTextBox.TabIndex = 2
        Me.NameTextBox.Tag = Global.Charting.StringTable5.GetResourceId(299376)
        '
        'NoteTextBox
        '
        Me.NoteTextBox.Location = New System.Drawing.Point(242, 168)
        Me.NoteTextBox.Name = Global.Charting.StringTable5.GetResourceId(299383)
        Me.NoteTextBox.Size = New System.Drawing.Size(212, 24)
        Me.NoteTextBox.TabIndex = 10
        Me.NoteTextBox.Tag = Global.Charting.StringTable5.GetResourceId(299394)
        '
        'CaptionLabel
        '
        Me.CaptionLabel.AutoSize = True
        Me.CaptionLabel.Location = New System.Drawing.Point(1, 344)
        Me.CaptionLabel.Name = Global.Charting.StringTable5.GetResourceId(1552)
        Me.CaptionLabel.Size = New System.Drawing.Size(192, 16)
        Me.CaptionLabel.TabIndex = 19
        Me.CaptionLabel.Text = Global.Charting.StringTable5.GetResourceId(299401)
        '
        'EmailTextBox
        '
        Me.EmailTextBox.Location = New System.Drawing.Point(4, 363)
        Me.EmailTextBox.Name = Global.Charting.StringTable5.GetResourceId(299464)
        Me.EmailTextBox.Size = New System.Drawing.Size(212, 24)
        Me.EmailTextBox.TabIndex = 20
        Me.EmailTextBox.Tag = Global.Charting.StringTable5.GetResourceId(299477)
        '
        'FooterPanel
        '
        Me.FooterPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.FooterPanel.Location = New System.Drawing.Point(5, 116)
        Me.FooterPanel.Name = "PanelNC14"
        Me.FooterPanel.Size = New System.Drawing.Size(480, 5)
        Me.FooterPanel.TabIndex = 14
        '
        'AccentBorderPanel
        '
        Me.AccentBorderPanel.Controls.Add(Me.SidebarPanel)
        Me.AccentBorderPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.AccentBorderPanel.Location = New System.Drawing.Point(5, 5)
        Me.AccentBorderPanel.Name = "PanelBlueBorder6"
        Me.AccentBorderPanel.Padding = New System.Windows.Forms.Padding(1)
        Me.AccentBorderPanel.Size = New System.Drawing.Size(480, 111)
        Me.AccentBorderPanel.TabIndex = 1
        '
        'SidebarPanel
        '
        Me.SidebarPanel.BackColor = System.Drawing.Color.White
        Me.SidebarPanel.Controls.Add(Me.TopHeadingUnderline)
        Me.SidebarPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SidebarPanel.Location = New System.Drawing.Point(1, 1)
        Me.SidebarPanel.Name = "PanelNC17"
        Me.SidebarPanel.Padding = New System.Windows.Forms.Padding(10)
        Me.SidebarPanel.Size = New System.Drawing.Size(478, 109)
        Me.SidebarPanel.TabIndex = 0
        '
        'TopHeadingUnderline
        '
        Me.TopHeadingUnderline.Controls.Add(Me.TitleLabel)
        Me.TopHeadingUnderline.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TopHeadingUnderline.LabelText = "Instructions:"
        Me.TopHeadingUnderline.Location = New System.Drawing.Point(10, 10)
        Me.TopHeadingUnderline.Name = "PanelHeadingUnderlineTop2"
        Me.TopHeadingUnderline.Padding = New System.Windows.Forms.Padding(0, 10, 0, 0)
        Me.TopHeadingUnderline.Size = New System.Drawing.Size(458, 89)
        Me.TopHeadingUnderline.TabIndex = 1
        '
        'TitleLabel
        '
        Me.TitleLabel.Location = New System.Drawing.Point(8, 29)
        Me.TitleLabel.Name = "LabelNC7"
        Me.TitleLabel.Size = New System.Drawing.Size(446, 55)
        Me.TitleLabel.TabIndex = 1
        Me.TitleLabel.Text = resources.GetString("LabelNC7.Text")
        '
        'ResultsTab
        '
        Me.ResultsTab.Controls.Add(Me.BlueBorderPanel2)
        Me.ResultsTab.Controls.Add(Me.ContentPanel)
        Me.ResultsTab.Controls.Add(Me.AccentPanel)
        Me.ResultsTab.Location = New System.Drawing.Point(4, 25)
        Me.ResultsTab.Name = "TabPage2"
        Me.ResultsTab.Padding = New System.Windows.Forms.Padding(5)
        Me.ResultsTab.Size = New System.Drawing.Size(490, 651)
        Me.ResultsTab.TabIndex = 4
        Me.ResultsTab.Text = "TabPage2"
        Me.ResultsTab.UseVisualStyleBackColor = True
        '
        'BlueBorderPanel2
        '
        Me.BlueBorderPanel2.Controls.Add(Me.MainPanel)
        Me.BlueBorderPanel2.Location = New System.Drawing.Point(5, 121)
        Me.BlueBorderPanel2.Name = "PanelBlueBorder8"
        Me.BlueBorderPanel2.Padding = New System.Windows.Forms.Padding(1)
        Me.BlueBorderPanel2.Size = New System.Drawing.Size(480, 525)
        Me.BlueBorderPanel2.TabIndex = 16
        '
        'MainPanel
        '
        Me.MainPanel.BackColor = System.Drawing.Color.White
        Me.MainPanel.Controls.Add(Me.HeadingUnderlinePanel2)
        Me.MainPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainPanel.Location = New System.Drawing.Point(1, 1)
        Me.MainPanel.Name = "PanelNC32"
        Me.MainPanel.Padding = New System.Windows.Forms.Padding(10)
        Me.MainPanel.Size = New System.Drawing.Size(478, 523)
        Me.MainPanel.TabIndex = 0
        '
        'HeadingUnderlinePanel2
        '
        Me.HeadingUnderlinePanel2.Controls.Add(Me.UnitLabel)
        Me.HeadingUnderlinePanel2.Controls.Add(Me.TitleLabel2)
        Me.HeadingUnderlinePanel2.Controls.Add(Me.NameTextBox2)
        Me.HeadingUnderlinePanel2.Controls.Add(Me.DescriptionLabel2)
        Me.HeadingUnderlinePanel2.Controls.Add(Me.NextButton)
        Me.HeadingUnderlinePanel2.Controls.Add(Me.CodeTextBox2)
        Me.HeadingUnderlinePanel2.Controls.Add(Me.ValueLabel)
        Me.HeadingUnderlinePanel2.Controls.Add(Me.AmountTextBox)
        Me.HeadingUnderlinePanel2.Controls.Add(Me.NoteLabel)
        Me.HeadingUnderlinePanel2.Controls.Add(Me.DateTextBox)
        Me.HeadingUnderlinePanel2.Controls.Add(Me.TotalTextBox)
        Me.HeadingUnderlinePanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeadingUnderlinePanel2.LabelText = "Instruction:"
        Me.HeadingUnderlinePanel2.Location = New System.Drawing.Point(10, 10)
        Me.HeadingUnderlinePanel2.Name = "PanelHeadingUnderlineTop3"
        Me.HeadingUnderlinePanel2.Padding = New System.Windows.Forms.Padding(3, 10, 3, 0)
        Me.HeadingUnderlinePanel2.Size = New System.Drawing.Size(458, 503)
        Me.HeadingUnderlinePanel2.TabIndex = 2
        '
        'UnitLabel
        '
        Me.UnitLabel.AutoSize = True
        Me.UnitLabel.Location = New System.Drawing.Point(1, 29)
        Me.UnitLabel.Name = "Label9"
        Me.UnitLabel.Size = New System.Drawing.Size(299, 16)
        Me.UnitLabel.TabIndex = 1
        Me.UnitLabel.Text = "Reason for Difference of Pay Hours and Pay Rate."
        '
        'TitleLabel2
        '
        Me.TitleLabel2.AutoSize = True
        Me.TitleLabel2.Location = New System.Drawing.Point(239, 119)
        Me.TitleLabel2.Name = "LabelNC1"
        Me.TitleLabel2.Size = New System.Drawing.Size(149, 16)
        Me.TitleLabel2.TabIndex = 9
        Me.TitleLabel2.Text = "Position Description:"
        '
        'NameTextBox2
        '
        Me.NameTextBox2.Location = New System.Drawing.Point(242, 138)
        Me.NameTextBox2.Name = "TextNotes"
        Me.NameTextBox2.Size = New System.Drawing.Size(212, 24)
        Me.NameTextBox2.TabIndex = 10
        Me.NameTextBox2.Tag = "1"
        '
        'DescriptionLabel2
        '
        Me.DescriptionLabel2.AutoSize = True
        Me.DescriptionLabel2.Location = New System.Drawing.Point(1, 119)
        Me.DescriptionLabel2.Name = "LabelNC6"
        Me.DescriptionLabel2.Size = New System.Drawing.Size(149, 16)
        Me.DescriptionLabel2.TabIndex = 7
        Me.DescriptionLabel2.Text = "Name of the Position:"
        '
        'NextButton
        '
        Me.NextButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.NextButton.Location = New System.Drawing.Point(3, 187)
        Me.NextButton.Margin = New System.Windows.Forms.Padding(5)
        Me.NextButton.Name = "ButtonNC1"
        Me.NextButton.Size = New System.Drawing.Size(91, 35)
        Me.NextButton.TabIndex = 11
        Me.NextButton.Tag = "249"
        Me.NextButton.Text = "Save"
        Me.HelpToolTip.SetToolTip(Me.NextButton, "Save the selected item and close this form.")
        Me.NextButton.UseVisualStyleBackColor = True
        '
        'CodeTextBox2
        '
        Me.CodeTextBox2.Location = New System.Drawing.Point(4, 138)
        Me.CodeTextBox2.Name = "TextboxLevel2"
        Me.CodeTextBox2.Size = New System.Drawing.Size(212, 24)
        Me.CodeTextBox2.TabIndex = 8
        Me.CodeTextBox2.Tag = "4"
        '
        'ValueLabel
        '
        Me.ValueLabel.AutoSize = True
        Me.ValueLabel.Location = New System.Drawing.Point(239, 70)
        Me.ValueLabel.Name = "LabelNC3"
        Me.ValueLabel.Size = New System.Drawing.Size(182, 16)
        Me.ValueLabel.TabIndex = 5
        Me.ValueLabel.Text = "Occupation Level 3 (Unit):"
        '
        'AmountTextBox
        '
        Me.AmountTextBox.Location = New System.Drawing.Point(242, 89)
        Me.AmountTextBox.Name = "TextboxLevel1"
        Me.AmountTextBox.Size = New System.Drawing.Size(212, 24)
        Me.AmountTextBox.TabIndex = 6
        Me.AmountTextBox.Tag = "18"
        '
        'NoteLabel
        '
        Me.NoteLabel.AutoSize = True
        Me.NoteLabel.Location = New System.Drawing.Point(1, 70)
        Me.NoteLabel.Name = "LblHeading1"
        Me.NoteLabel.Size = New System.Drawing.Size(182, 16)
        Me.NoteLabel.TabIndex = 3
        Me.NoteLabel.Text = "Occupation Level 2 (Sector):"
        '
        'DateTextBox
        '
        Me.DateTextBox.Location = New System.Drawing.Point(4, 89)
        Me.DateTextBox.Name = "TextboxLevel3"
        Me.DateTextBox.Size = New System.Drawing.Size(212, 24)
        Me.DateTextBox.TabIndex = 4
        Me.DateTextBox.Tag = "87"
        '
        'TotalTextBox
        '
        Me.TotalTextBox.Location = New System.Drawing.Point(306, 26)
        Me.TotalTextBox.Name = "LabelNC25"
        Me.TotalTextBox.Size = New System.Drawing.Size(50, 24)
        Me.TotalTextBox.TabIndex = 2
        Me.TotalTextBox.Tag = "40"
        '
        'ContentPanel
        '
        Me.ContentPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ContentPanel.Location = New System.Drawing.Point(5, 116)
        Me.ContentPanel.Name = Global.Charting.StringTable5.GetResourceId(6450)
        Me.ContentPanel.Size = New System.Drawing.Size(480, 5)
        Me.ContentPanel.TabIndex = 17
        '
        'AccentPanel
        '
        Me.AccentPanel.Controls.Add(Me.FooterPanel2)
        Me.AccentPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.AccentPanel.Location = New System.Drawing.Point(5, 5)
        Me.AccentPanel.Name = Global.Charting.StringTable5.GetResourceId(14413)
        Me.AccentPanel.Padding = New System.Windows.Forms.Padding(1)
        Me.AccentPanel.Size = New System.Drawing.Size(480, 111)
        Me.AccentPanel.TabIndex = 15
        '
        'FooterPanel2
        '
        Me.FooterPanel2.BackColor = System.Drawing.Color.White
        Me.FooterPanel2.Controls.Add(Me.SecondHeadingPanel)
        Me.FooterPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FooterPanel2.Location = New System.Drawing.Point(1, 1)
        Me.FooterPanel2.Name = Global.Charting.StringTable5.GetResourceId(1452)
        Me.FooterPanel2.Padding = New System.Windows.Forms.Padding(10)
        Me.FooterPanel2.Size = New System.Drawing.Size(478, 109)
        Me.FooterPanel2.TabIndex = 0
        '
        'SecondHeadingPanel
        '
        Me.SecondHeadingPanel.Controls.Add(Me.SubtitleLabel2)
        Me.SecondHeadingPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SecondHeadingPanel.LabelText = "Instructions:"
        Me.SecondHeadingPanel.Location = New System.Drawing.Point(10, 10)
        Me.SecondHeadingPanel.Name = Global.Charting.StringTable5.GetResourceId(13858)
        Me.SecondHeadingPanel.Padding = New System.Windows.Forms.Padding(0, 10, 0, 0)
        Me.SecondHeadingPanel.Size = New System.Drawing.Size(458, 89)
        Me.SecondHeadingPanel.TabIndex = 1
        '
        'SubtitleLabel2
        '
        Me.SubtitleLabel2.Location = New System.Drawing.Point(8, 29)
        Me.SubtitleLabel2.Name = Global.Charting.StringTable5.GetResourceId(49399)
        Me.SubtitleLabel2.Size = New System.Drawing.Size(446, 55)
        Me.SubtitleLabel2.TabIndex = 1
        Me.SubtitleLabel2.Text = resources.GetString(Global.Charting.StringTable5.GetResourceId(300147))
        '
        'SideBorderPanel
        '
        Me.SideBorderPanel.Controls.Add(Me.SidePanel)
        Me.SideBorderPanel.Location = New System.Drawing.Point(0, 0)
        Me.SideBorderPanel.Name = Global.Charting.StringTable5.GetResourceId(9886)
        Me.SideBorderPanel.Padding = New System.Windows.Forms.Padding(1)
        Me.SideBorderPanel.Size = New System.Drawing.Size(219, 702)
        Me.SideBorderPanel.TabIndex = 3
        '
        'SidePanel
        '
        Me.SidePanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(251, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.SidePanel.Controls.Add(Me.NotesBox)
        Me.SidePanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SidePanel.Location = New System.Drawing.Point(1, 1)
        Me.SidePanel.Name = Global.Charting.StringTable5.GetResourceId(5980)
        Me.SidePanel.Padding = New System.Windows.Forms.Padding(5)
        Me.SidePanel.Size = New System.Drawing.Size(217, 700)
        Me.SidePanel.TabIndex = 5
        '
        'NotesBox
        '
        Me.NotesBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(251, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.NotesBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.NotesBox.DetectUrls = False
        Me.NotesBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NotesBox.Location = New System.Drawing.Point(5, 5)
        Me.NotesBox.Name = "RichtextReason"
        Me.NotesBox.ReadOnly = True
        Me.NotesBox.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.NotesBox.Size = New System.Drawing.Size(207, 690)
        Me.NotesBox.TabIndex = 0
        Me.NotesBox.TabStop = False
        Me.NotesBox.Text = ""
        '
        'TopPanel
        '
        Me.TopPanel.Controls.Add(Me.SubmitButton)
        Me.TopPanel.Controls.Add(Me.ActionButton)
        Me.TopPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TopPanel.Location = New System.Drawing.Point(5, 730)
        Me.TopPanel.Name = "PanelNC2"
        Me.TopPanel.Size = New System.Drawing.Size(744, 45)
        Me.TopPanel.TabIndex = 1
        '
        'SubmitButton
        '
        Me.SubmitButton.BackColor = System.Drawing.Color.Transparent
        Me.SubmitButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.SubmitButton.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.SubmitButton.FlatAppearance.BorderSize = 0
        Me.SubmitButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.SubmitButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.SubmitButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SubmitButton.Image = Global.Charting.ImageResources.Procs_Favorites_Add
        Me.SubmitButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.SubmitButton.Location = New System.Drawing.Point(0, 5)
        Me.SubmitButton.Name = Global.Charting.StringTable5.GetResourceId(15155)
        Me.SubmitButton.Size = New System.Drawing.Size(155, 35)
        Me.SubmitButton.TabIndex = 0
        Me.SubmitButton.Tag = ""
        Me.SubmitButton.Text = Global.Charting.StringTable5.GetResourceId(15180)
        Me.SubmitButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.HelpToolTip.SetToolTip(Me.SubmitButton, Global.Charting.StringTable5.GetResourceId(83216))
        Me.SubmitButton.UseVisualStyleBackColor = True
        '
        'ActionButton
        '
        Me.ActionButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ActionButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ActionButton.Location = New System.Drawing.Point(644, 5)
        Me.ActionButton.Margin = New System.Windows.Forms.Padding(5)
        Me.ActionButton.Name = "btnSaveExit"
        Me.ActionButton.Size = New System.Drawing.Size(100, 35)
        Me.ActionButton.TabIndex = 3
        Me.ActionButton.Tag = "0"
        Me.ActionButton.Text = "Save && Exit"
        Me.ActionButton.UseVisualStyleBackColor = True
        '
        'ButtonPanel
        '
        Me.ButtonPanel.Controls.Add(Me.CancelButton)
        Me.ButtonPanel.Controls.Add(Me.PrintButton)
        Me.ButtonPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ButtonPanel.Location = New System.Drawing.Point(5, 0)
        Me.ButtonPanel.Name = "PanelNC10"
        Me.ButtonPanel.Padding = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.ButtonPanel.Size = New System.Drawing.Size(744, 28)
        Me.ButtonPanel.TabIndex = 503
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.BackColor = System.Drawing.Color.Transparent
        Me.CancelButton.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CancelButton.FlatAppearance.BorderSize = 0
        Me.CancelButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.CancelButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.CancelButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CancelButton.Image = Global.Charting.ImageResources.HelpPDF_Small
        Me.CancelButton.Location = New System.Drawing.Point(692, 1)
        Me.CancelButton.Name = "ButtonOrange5"
        Me.CancelButton.Size = New System.Drawing.Size(26, 26)
        Me.CancelButton.TabIndex = 1
        Me.HelpToolTip.SetToolTip(Me.CancelButton, "Click to access online help.")
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'PrintButton
        '
        Me.PrintButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PrintButton.BackColor = System.Drawing.Color.Transparent
        Me.PrintButton.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PrintButton.FlatAppearance.BorderSize = 0
        Me.PrintButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.PrintButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.PrintButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.PrintButton.Image = Global.Charting.ImageResources.Help_Small
        Me.PrintButton.Location = New System.Drawing.Point(718, 1)
        Me.PrintButton.Name = "ButtonOrange4"
        Me.PrintButton.Size = New System.Drawing.Size(26, 26)
        Me.PrintButton.TabIndex = 2
        Me.HelpToolTip.SetToolTip(Me.PrintButton, "Click to see whether help information is available for the active window in CPC " & _
                "Web.")
        Me.PrintButton.UseVisualStyleBackColor = True
        '
        'SurviveFrm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        MyBase.CancelButton = Me.ActionButton
        Me.ClientSize = New System.Drawing.Size(754, 775)
        Me.Controls.Add(Me.FormBackPanel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "SurviveFrm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "RENLEVO"
        Me.FormBackPanel.ResumeLayout(False)
        Me.MainSplitter.Panel1.ResumeLayout(False)
        Me.MainSplitter.Panel2.ResumeLayout(False)
        Me.MainSplitter.ResumeLayout(False)
        Me.BlueBorderPanel.ResumeLayout(False)
        Me.ToolbarPanel.ResumeLayout(False)
        Me.StatusPanel.ResumeLayout(False)
        Me.PageTabs.ResumeLayout(False)
        Me.FirstTabPage.ResumeLayout(False)
        Me.LowerBorderPanel.ResumeLayout(False)
        Me.BodyPanel.ResumeLayout(False)
        Me.HeadingUnderlinePanel.ResumeLayout(False)
        Me.HeadingUnderlinePanel.PerformLayout()
        Me.AccentBorderPanel.ResumeLayout(False)
        Me.SidebarPanel.ResumeLayout(False)
        Me.TopHeadingUnderline.ResumeLayout(False)
        Me.TopHeadingUnderline.PerformLayout()
        Me.ResultsTab.ResumeLayout(False)
        Me.BlueBorderPanel2.ResumeLayout(False)
        Me.MainPanel.ResumeLayout(False)
        Me.HeadingUnderlinePanel2.ResumeLayout(False)
        Me.HeadingUnderlinePanel2.PerformLayout()
        Me.AccentPanel.ResumeLayout(False)
        Me.FooterPanel2.ResumeLayout(False)
        Me.SecondHeadingPanel.ResumeLayout(False)
        Me.SecondHeadingPanel.PerformLayout()
        Me.SideBorderPanel.ResumeLayout(False)
        Me.SidePanel.ResumeLayout(False)
        Me.TopPanel.ResumeLayout(False)
        Me.ButtonPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
