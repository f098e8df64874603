Namespace PASS_2010
Partial Class OptionsFrm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.FormBackPanel = New Global.Controls.PanelFormBack
        Me.BlueBorderPanel = New Global.Controls.PanelBlueBorder
        Me.NcPanelMain = New Global.Controls.PanelNC
        Me.ContentPanel = New Global.Controls.PanelNC
        Me.MainTabControl = New Global.Controls.TabControlNC
        Me.FirstTabPage = New System.Windows.Forms.TabPage
        Me.PanelHeadingUnderlineTop1 = New Global.Controls.PanelHeadingUnderlineTop
        Me.TitleLabel = New Global.Controls.LabelNC
        Me.Panel3 = New Global.Controls.PanelNC
        Me.RadioButton2 = New Global.Controls.RadioButtonNC
        Me.RadioButton3 = New Global.Controls.RadioButtonNC
        Me.Label11 = New Global.Controls.LabelNC
        Me.LeftPanel = New Global.Controls.PanelNC
        Me.RadioButton1 = New Global.Controls.RadioButtonNC
        Me.OptionRadioButton = New Global.Controls.RadioButtonNC
        Me.AltRadioButton = New Global.Controls.RadioButtonNC
        Me.HintLabel = New Global.Controls.LabelNC
        Me.LogCheckBox = New Global.Controls.CheckBoxNC
        Me.OkButton = New Global.Controls.ButtonNC
        Me.PanelHeadingUnderlineTop2 = New Global.Controls.PanelHeadingUnderlineTop
        Me.EnableCheckBox = New Global.Controls.CheckBoxNC
        Me.ApplyCheckBox = New Global.Controls.CheckBoxNC
        Me.PanelHeadingUnderlineTop3 = New Global.Controls.PanelHeadingUnderlineTop
        Me.NameTextBox = New Global.Controls.TextBoxNC
        Me.StatusLabel = New Global.Controls.LabelNC
        Me.ShowCheckBox = New Global.Controls.CheckBoxNC
        Me.AutoSaveCheckBox = New Global.Controls.CheckBoxNC
        Me.SecondTabPage = New System.Windows.Forms.TabPage
        Me.PanelHeadingUnderlineTop4 = New Global.Controls.PanelHeadingUnderlineTop
        Me.Label9 = New Global.Controls.LabelNC
        Me.CaptionLabel = New Global.Controls.LabelNC
        Me.Label10 = New Global.Controls.LabelNC
        Me.VersionLabel = New Global.Controls.LabelNC
        Me.SpinBox1 = New Global.Controls.SpinBoxNC
        Me.Label2 = New Global.Controls.LabelNC
        Me.LimitSpinBox = New Global.Controls.SpinBoxNC
        Me.SpinBox2 = New Global.Controls.SpinBoxNC
        Me.Label6 = New Global.Controls.LabelNC
        Me.Label1 = New Global.Controls.LabelNC
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.PanelHeadingUnderlineTop5 = New Global.Controls.PanelHeadingUnderlineTop
        Me.Label8 = New Global.Controls.LabelNC
        Me.Label7 = New Global.Controls.LabelNC
        Me.SpinBox5 = New Global.Controls.SpinBoxNC
        Me.SpinBox6 = New Global.Controls.SpinBoxNC
        Me.PanelHeadingUnderlineTop6 = New Global.Controls.PanelHeadingUnderlineTop
        Me.Label4 = New Global.Controls.LabelNC
        Me.Label3 = New Global.Controls.LabelNC
        Me.SpinBox4 = New Global.Controls.SpinBoxNC
        Me.SpinBox3 = New Global.Controls.SpinBoxNC
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.PanelHeadingUnderlineTop7 = New Global.Controls.PanelHeadingUnderlineTop
        Me.CheckBox1 = New Global.Controls.CheckBoxNC
        Me.PanelHeadingUnderlineTop9 = New Global.Controls.PanelHeadingUnderlineTop
        Me.CheckBox2 = New Global.Controls.CheckBoxNC
        Me.PanelHeadingUnderlineTop8 = New Global.Controls.PanelHeadingUnderlineTop
        Me.Label5 = New Global.Controls.LabelNC
        Me.ComboBox1 = New Global.Controls.ComboBoxNC
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.PanelHeadingUnderlineTop10 = New Global.Controls.PanelHeadingUnderlineTop
        Me.OptionsLayoutPanel = New System.Windows.Forms.TableLayoutPanel
        Me.NoteLabel15 = New Global.Controls.LabelNC
        Me.NoteLabel18 = New Global.Controls.LabelNC
        Me.ChangeUserDataDirButton = New Global.Controls.ButtonNC
        Me.InstallDirectoryLabel = New Global.Controls.LabelNC
        Me.TempDirectoryLabel = New Global.Controls.LabelNC
        Me.NoteLabel16 = New Global.Controls.LabelNC
        Me.UserDataDirectoryLabel = New Global.Controls.LabelNC
        Me.ChangeTempDataDirButton = New Global.Controls.ButtonNC
        Me.Panel2 = New Global.Controls.PanelNC
        Me.HeaderBorderPanel = New Global.Controls.PanelBlueBorder
        Me.Panel1 = New Global.Controls.PanelNC
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox
        Me.FooterPanel = New Global.Controls.PanelNC
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.ItemContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.FileMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EditMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FirstSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.ViewMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolsMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SecondSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.OptionsMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExitMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TrayContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ShowMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HideMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ThirdSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.SaveMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LoadMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ResetMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FourthSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.CloseMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AboutMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FormBackPanel.SuspendLayout()
        Me.BlueBorderPanel.SuspendLayout()
        Me.NcPanelMain.SuspendLayout()
        Me.ContentPanel.SuspendLayout()
        Me.MainTabControl.SuspendLayout()
        Me.FirstTabPage.SuspendLayout()
        Me.PanelHeadingUnderlineTop1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.LeftPanel.SuspendLayout()
        Me.PanelHeadingUnderlineTop2.SuspendLayout()
        Me.PanelHeadingUnderlineTop3.SuspendLayout()
        Me.SecondTabPage.SuspendLayout()
        Me.PanelHeadingUnderlineTop4.SuspendLayout()
        CType(Me.SpinBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LimitSpinBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpinBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage1.SuspendLayout()
        Me.PanelHeadingUnderlineTop5.SuspendLayout()
        CType(Me.SpinBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpinBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelHeadingUnderlineTop6.SuspendLayout()
        CType(Me.SpinBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpinBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.PanelHeadingUnderlineTop7.SuspendLayout()
        Me.PanelHeadingUnderlineTop9.SuspendLayout()
        Me.PanelHeadingUnderlineTop8.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.PanelHeadingUnderlineTop10.SuspendLayout()
        Me.OptionsLayoutPanel.SuspendLayout()
        Me.HeaderBorderPanel.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.FooterPanel.SuspendLayout()
        Me.ItemContextMenu.SuspendLayout()
        Me.TrayContextMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'FormBackPanel
        '
        Me.FormBackPanel.Controls.Add(Me.BlueBorderPanel)
        Me.FormBackPanel.Controls.Add(Me.Panel2)
        Me.FormBackPanel.Controls.Add(Me.HeaderBorderPanel)
        Me.FormBackPanel.Controls.Add(Me.FooterPanel)
        Me.FormBackPanel.Location = New System.Drawing.Point(0, 0)
        Me.FormBackPanel.Name = "PanelFormBack1"
        Me.FormBackPanel.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.FormBackPanel.Size = New System.Drawing.Size(764, 640)
        Me.FormBackPanel.TabIndex = 1
        '
        'BlueBorderPanel
        '
        Me.BlueBorderPanel.Controls.Add(Me.NcPanelMain)
        Me.BlueBorderPanel.Location = New System.Drawing.Point(5, 5)
        Me.BlueBorderPanel.Name = "PanelBlueBorder1"
        Me.BlueBorderPanel.Padding = New System.Windows.Forms.Padding(1)
        Me.BlueBorderPanel.Size = New System.Drawing.Size(544, 590)
        Me.BlueBorderPanel.TabIndex = 2
        '
        'NcPanelMain
        '
        Me.NcPanelMain.AutoScroll = True
        Me.NcPanelMain.BackColor = System.Drawing.Color.White
        Me.NcPanelMain.Controls.Add(Me.ContentPanel)
        Me.NcPanelMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NcPanelMain.Location = New System.Drawing.Point(1, 1)
        Me.NcPanelMain.Name = "PanelNC5"
        Me.NcPanelMain.Size = New System.Drawing.Size(542, 588)
        Me.NcPanelMain.TabIndex = 1
        '
        'ContentPanel
        '
        Me.ContentPanel.AutoScroll = True
        Me.ContentPanel.Controls.Add(Me.MainTabControl)
        Me.ContentPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContentPanel.Location = New System.Drawing.Point(0, 0)
        Me.ContentPanel.Name = "PanelNC6"
        Me.ContentPanel.Padding = New System.Windows.Forms.Padding(10)
        Me.ContentPanel.Size = New System.Drawing.Size(542, 588)
        Me.ContentPanel.TabIndex = 0
        '
        'MainTabControl
        '
        Me.MainTabControl.Controls.Add(Me.FirstTabPage)
        Me.MainTabControl.Controls.Add(Me.SecondTabPage)
        Me.MainTabControl.Controls.Add(Me.TabPage1)
        Me.MainTabControl.Controls.Add(Me.TabPage2)
        Me.MainTabControl.Controls.Add(Me.TabPage3)
        Me.MainTabControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainTabControl.Location = New System.Drawing.Point(10, 10)
        Me.MainTabControl.Multiline = True
        Me.MainTabControl.Name = "TabControl1"
        Me.MainTabControl.SelectedIndex = 0
        Me.MainTabControl.Size = New System.Drawing.Size(522, 568)
        Me.MainTabControl.TabIndex = 0
        '
        'FirstTabPage
        '
        Me.FirstTabPage.Controls.Add(Me.PanelHeadingUnderlineTop1)
        Me.FirstTabPage.Controls.Add(Me.PanelHeadingUnderlineTop2)
        Me.FirstTabPage.Controls.Add(Me.PanelHeadingUnderlineTop3)
        Me.FirstTabPage.Location = New System.Drawing.Point(4, 25)
        Me.FirstTabPage.Name = "TabPage1"
        Me.FirstTabPage.Padding = New System.Windows.Forms.Padding(10)
        Me.FirstTabPage.Size = New System.Drawing.Size(514, 539)
        Me.FirstTabPage.TabIndex = 0
        Me.FirstTabPage.Text = "Files"
        Me.FirstTabPage.UseVisualStyleBackColor = True
        '
        'PanelHeadingUnderlineTop1
        '
        Me.PanelHeadingUnderlineTop1.Controls.Add(Me.TitleLabel)
        Me.PanelHeadingUnderlineTop1.Controls.Add(Me.Panel3)
        Me.PanelHeadingUnderlineTop1.Controls.Add(Me.LeftPanel)
        Me.PanelHeadingUnderlineTop1.Controls.Add(Me.LogCheckBox)
        Me.PanelHeadingUnderlineTop1.Controls.Add(Me.OkButton)
        Me.PanelHeadingUnderlineTop1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelHeadingUnderlineTop1.LabelText = "Output"
        Me.PanelHeadingUnderlineTop1.Location = New System.Drawing.Point(10, 284)
        Me.PanelHeadingUnderlineTop1.Name = "PanelHeadingUnderlineTop4"
        Me.PanelHeadingUnderlineTop1.Size = New System.Drawing.Size(494, 207)
        Me.PanelHeadingUnderlineTop1.TabIndex = 3
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.Location = New System.Drawing.Point(8, 36)
        Me.TitleLabel.Margin = New System.Windows.Forms.Padding(5)
        Me.TitleLabel.Name = "LabelNC25"
        Me.TitleLabel.Size = New System.Drawing.Size(80, 16)
        Me.TitleLabel.TabIndex = 1281
        Me.TitleLabel.Text = "Analysis : "
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.RadioButton2)
        Me.Panel3.Controls.Add(Me.RadioButton3)
        Me.Panel3.Controls.Add(Me.Label11)
        Me.Panel3.Location = New System.Drawing.Point(262, 107)
        Me.Panel3.Name = "PanelNC9"
        Me.Panel3.Size = New System.Drawing.Size(188, 69)
        Me.Panel3.TabIndex = 1282
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(86, 29)
        Me.RadioButton2.Margin = New System.Windows.Forms.Padding(5)
        Me.RadioButton2.Name = "RadioButtonNC4"
        Me.RadioButton2.Size = New System.Drawing.Size(89, 20)
        Me.RadioButton2.TabIndex = 2
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Tag = "OptSpreadsheetDya"
        Me.RadioButton2.Text = "Days (DYA)"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Location = New System.Drawing.Point(86, 3)
        Me.RadioButton3.Margin = New System.Windows.Forms.Padding(5)
        Me.RadioButton3.Name = "RadioButtonNC3"
        Me.RadioButton3.Size = New System.Drawing.Size(71, 20)
        Me.RadioButton3.TabIndex = 1
        Me.RadioButton3.TabStop = True
        Me.RadioButton3.Tag = "OptSpreadsheetMonthly"
        Me.RadioButton3.Text = "Months"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(4, 5)
        Me.Label11.Margin = New System.Windows.Forms.Padding(5)
        Me.Label11.Name = "LabelNC14"
        Me.Label11.Size = New System.Drawing.Size(76, 16)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "Time units :"
        '
        'LeftPanel
        '
        Me.LeftPanel.Controls.Add(Me.RadioButton1)
        Me.LeftPanel.Controls.Add(Me.OptionRadioButton)
        Me.LeftPanel.Controls.Add(Me.AltRadioButton)
        Me.LeftPanel.Controls.Add(Me.HintLabel)
        Me.LeftPanel.Location = New System.Drawing.Point(4, 106)
        Me.LeftPanel.Name = "PanelNC4"
        Me.LeftPanel.Size = New System.Drawing.Size(230, 88)
        Me.LeftPanel.TabIndex = 3
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(86, 57)
        Me.RadioButton1.Margin = New System.Windows.Forms.Padding(5)
        Me.RadioButton1.Name = "RadioButtonNC2"
        Me.RadioButton1.Size = New System.Drawing.Size(129, 20)
        Me.RadioButton1.TabIndex = 4
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Tag = "OptSpreadsheetTfm"
        Me.RadioButton1.Text = "Average Day (TFM)"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'OptionRadioButton
        '
        Me.OptionRadioButton.AutoSize = True
        Me.OptionRadioButton.Location = New System.Drawing.Point(86, 30)
        Me.OptionRadioButton.Margin = New System.Windows.Forms.Padding(5)
        Me.OptionRadioButton.Name = "RadioButtonNC1"
        Me.OptionRadioButton.Size = New System.Drawing.Size(125, 20)
        Me.OptionRadioButton.TabIndex = 2
        Me.OptionRadioButton.TabStop = True
        Me.OptionRadioButton.Tag = "OptSpreadsheetMonth"
        Me.OptionRadioButton.Text = "Month (MON)"
        Me.OptionRadioButton.UseVisualStyleBackColor = True
        '
        'AltRadioButton
        '
        Me.AltRadioButton.AutoSize = True
        Me.AltRadioButton.Location = New System.Drawing.Point(86, 3)
        Me.AltRadioButton.Margin = New System.Windows.Forms.Padding(5)
        Me.AltRadioButton.Name = "RadioButtonNC5"
        Me.AltRadioButton.Size = New System.Drawing.Size(132, 20)
        Me.AltRadioButton.TabIndex = 1
        Me.AltRadioButton.TabStop = True
        Me.AltRadioButton.Tag = "OptSpreadsheetDay"
        Me.AltRadioButton.Text = "Day of Year (DOY)"
        Me.AltRadioButton.UseVisualStyleBackColor = True
        '
        'HintLabel
        '
        Me.HintLabel.AutoSize = True
        Me.HintLabel.Location = New System.Drawing.Point(4, 5)
        Me.HintLabel.Margin = New System.Windows.Forms.Padding(5)
        Me.HintLabel.Name = "LabelNC7"
        Me.HintLabel.Size = New System.Drawing.Size(69, 16)
        Me.HintLabel.TabIndex = 1
        Me.HintLabel.Text = "Time units :"
        '
        'LogCheckBox
        '
        Me.LogCheckBox.AutoSize = True
        Me.LogCheckBox.Location = New System.Drawing.Point(11, 69)
        Me.LogCheckBox.Name = "CheckBoxNC10"
        Me.LogCheckBox.Size = New System.Drawing.Size(142, 20)
        Me.LogCheckBox.TabIndex = 2
        Me.LogCheckBox.Tag = "OptSpreadsheetUseDateCalendarInMONtabs"
        Me.LogCheckBox.Text = "Use Calendar Dates"
        Me.LogCheckBox.UseVisualStyleBackColor = True
        '
        'OkButton
        '
        Me.OkButton.Font = New System.Drawing.Font("Segoe UI", 8.4!, System.Drawing.FontStyle.Bold)
        Me.OkButton.Location = New System.Drawing.Point(96, 30)
        Me.OkButton.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.OkButton.Name = "ButtonNC6"
        Me.OkButton.Padding = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.OkButton.Size = New System.Drawing.Size(26, 26)
        Me.OkButton.TabIndex = 1
        Me.OkButton.Tag = "PanelKeyMonths"
        Me.OkButton.Text = "?"
        Me.OkButton.UseVisualStyleBackColor = True
        '
        'PanelHeadingUnderlineTop2
        '
        Me.PanelHeadingUnderlineTop2.Controls.Add(Me.EnableCheckBox)
        Me.PanelHeadingUnderlineTop2.Controls.Add(Me.ApplyCheckBox)
        Me.PanelHeadingUnderlineTop2.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelHeadingUnderlineTop2.LabelText = "Format"
        Me.PanelHeadingUnderlineTop2.Location = New System.Drawing.Point(10, 192)
        Me.PanelHeadingUnderlineTop2.Name = "PanelHeadingUnderlineTop3"
        Me.PanelHeadingUnderlineTop2.Size = New System.Drawing.Size(494, 92)
        Me.PanelHeadingUnderlineTop2.TabIndex = 2
        '
        'EnableCheckBox
        '
        Me.EnableCheckBox.AutoSize = True
        Me.EnableCheckBox.Location = New System.Drawing.Point(11, 29)
        Me.EnableCheckBox.Name = "CheckBoxNC1"
        Me.EnableCheckBox.Size = New System.Drawing.Size(149, 20)
        Me.EnableCheckBox.TabIndex = 1
        Me.EnableCheckBox.Tag = "OptSpreadsheetFormatOutput"
        Me.EnableCheckBox.Text = "Format Output Files"
        Me.EnableCheckBox.UseVisualStyleBackColor = True
        '
        'ApplyCheckBox
        '
        Me.ApplyCheckBox.AutoSize = True
        Me.ApplyCheckBox.Location = New System.Drawing.Point(11, 55)
        Me.ApplyCheckBox.Name = "CheckBoxNC2"
        Me.ApplyCheckBox.Size = New System.Drawing.Size(150, 20)
        Me.ApplyCheckBox.TabIndex = 2
        Me.ApplyCheckBox.Tag = "OptSpreadsheetReadable"
        Me.ApplyCheckBox.Text = "Readable Format"
        Me.ApplyCheckBox.UseVisualStyleBackColor = True
        '
        'PanelHeadingUnderlineTop3
        '
        Me.PanelHeadingUnderlineTop3.Controls.Add(Me.NameTextBox)
        Me.PanelHeadingUnderlineTop3.Controls.Add(Me.StatusLabel)
        Me.PanelHeadingUnderlineTop3.Controls.Add(Me.ShowCheckBox)
        Me.PanelHeadingUnderlineTop3.Controls.Add(Me.AutoSaveCheckBox)
        Me.PanelHeadingUnderlineTop3.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelHeadingUnderlineTop3.LabelText = "Files"
        Me.PanelHeadingUnderlineTop3.Location = New System.Drawing.Point(10, 10)
        Me.PanelHeadingUnderlineTop3.Name = "PanelHeadingUnderlineTop1"
        Me.PanelHeadingUnderlineTop3.Size = New System.Drawing.Size(494, 182)
        Me.PanelHeadingUnderlineTop3.TabIndex = 1
        '
        'NameTextBox
        '
        Me.NameTextBox.Location = New System.Drawing.Point(11, 49)
        Me.NameTextBox.Multiline = True
        Me.NameTextBox.Name = "TextBoxNC2"
        Me.NameTextBox.Size = New System.Drawing.Size(459, 60)
        Me.NameTextBox.TabIndex = 1
        Me.NameTextBox.Tag = "OptSpreadsheetFileSuffix"
        '
        'StatusLabel
        '
        Me.StatusLabel.AutoSize = True
        Me.StatusLabel.Location = New System.Drawing.Point(8, 30)
        Me.StatusLabel.Name = "LabelNC1"
        Me.StatusLabel.Size = New System.Drawing.Size(118, 16)
        Me.StatusLabel.TabIndex = 1280
        Me.StatusLabel.Text = "Advanced Output : "
        '
        'ShowCheckBox
        '
        Me.ShowCheckBox.AutoSize = True
        Me.ShowCheckBox.Location = New System.Drawing.Point(11, 122)
        Me.ShowCheckBox.Name = "CheckBoxNC5"
        Me.ShowCheckBox.Size = New System.Drawing.Size(129, 20)
        Me.ShowCheckBox.TabIndex = 2
        Me.ShowCheckBox.Tag = "OptSpreadsheetMSExcelOutput"
        Me.ShowCheckBox.Text = "MS Excel Output"
        Me.ShowCheckBox.UseVisualStyleBackColor = True
        '
        'AutoSaveCheckBox
        '
        Me.AutoSaveCheckBox.AutoSize = True
        Me.AutoSaveCheckBox.Location = New System.Drawing.Point(11, 148)
        Me.AutoSaveCheckBox.Name = "CheckBoxNC11"
        Me.AutoSaveCheckBox.Size = New System.Drawing.Size(157, 20)
        Me.AutoSaveCheckBox.TabIndex = 3
        Me.AutoSaveCheckBox.Tag = "OptReportingPopFilesOutput"
        Me.AutoSaveCheckBox.Text = "Population Detail File"
        Me.AutoSaveCheckBox.UseVisualStyleBackColor = True
        '
        'SecondTabPage
        '
        Me.SecondTabPage.Controls.Add(Me.PanelHeadingUnderlineTop4)
        Me.SecondTabPage.Location = New System.Drawing.Point(4, 25)
        Me.SecondTabPage.Name = "TabPage2"
        Me.SecondTabPage.Padding = New System.Windows.Forms.Padding(10)
        Me.SecondTabPage.Size = New System.Drawing.Size(514, 539)
        Me.SecondTabPage.TabIndex = 1
        Me.SecondTabPage.Text = "Report"
        Me.SecondTabPage.UseVisualStyleBackColor = True
        '
        'PanelHeadingUnderlineTop4
        '
        Me.PanelHeadingUnderlineTop4.Controls.Add(Me.Label9)
        Me.PanelHeadingUnderlineTop4.Controls.Add(Me.CaptionLabel)
        Me.PanelHeadingUnderlineTop4.Controls.Add(Me.Label10)
        Me.PanelHeadingUnderlineTop4.Controls.Add(Me.VersionLabel)
        Me.PanelHeadingUnderlineTop4.Controls.Add(Me.SpinBox1)
        Me.PanelHeadingUnderlineTop4.Controls.Add(Me.Label2)
        Me.PanelHeadingUnderlineTop4.Controls.Add(Me.LimitSpinBox)
        Me.PanelHeadingUnderlineTop4.Controls.Add(Me.SpinBox2)
        Me.PanelHeadingUnderlineTop4.Controls.Add(Me.Label6)
        Me.PanelHeadingUnderlineTop4.Controls.Add(Me.Label1)
        Me.PanelHeadingUnderlineTop4.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelHeadingUnderlineTop4.LabelText = "Report page"
        Me.PanelHeadingUnderlineTop4.Location = New System.Drawing.Point(10, 10)
        Me.PanelHeadingUnderlineTop4.Name = "PanelHeadingUnderlineTop13"
        Me.PanelHeadingUnderlineTop4.Size = New System.Drawing.Size(494, 204)
        Me.PanelHeadingUnderlineTop4.TabIndex = 1301
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(271, 94)
        Me.Label9.Name = "LabelNC19"
        Me.Label9.Size = New System.Drawing.Size(81, 16)
        Me.Label9.TabIndex = 1302
        Me.Label9.Text = "Font Height"
        '
        'CaptionLabel
        '
        Me.CaptionLabel.AutoSize = True
        Me.CaptionLabel.Location = New System.Drawing.Point(8, 48)
        Me.CaptionLabel.Margin = New System.Windows.Forms.Padding(5)
        Me.CaptionLabel.Name = "LabelNC12"
        Me.CaptionLabel.Size = New System.Drawing.Size(127, 16)
        Me.CaptionLabel.TabIndex = 1292
        Me.CaptionLabel.Text = "Full Page Margins : "
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(271, 48)
        Me.Label10.Name = "LabelNC9"
        Me.Label10.Size = New System.Drawing.Size(81, 16)
        Me.Label10.TabIndex = 1301
        Me.Label10.Text = "Font Height"
        '
        'VersionLabel
        '
        Me.VersionLabel.AutoSize = True
        Me.VersionLabel.Location = New System.Drawing.Point(8, 140)
        Me.VersionLabel.Margin = New System.Windows.Forms.Padding(5)
        Me.VersionLabel.Name = "LabelNC13"
        Me.VersionLabel.Size = New System.Drawing.Size(138, 16)
        Me.VersionLabel.TabIndex = 1299
        Me.VersionLabel.Text = "Font Header Height : "
        '
        'SpinBox1
        '
        Me.SpinBox1.Increment = New Decimal(New Integer() {100, 0, 0, 0})
        Me.SpinBox1.Location = New System.Drawing.Point(156, 138)
        Me.SpinBox1.Margin = New System.Windows.Forms.Padding(5)
        Me.SpinBox1.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.SpinBox1.Minimum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.SpinBox1.Name = "SpinBoxNC8"
        Me.SpinBox1.Size = New System.Drawing.Size(91, 24)
        Me.SpinBox1.TabIndex = 3
        Me.SpinBox1.Tag = "OptReportingSpreadsheetFontHeightHeading"
        Me.SpinBox1.Value = New Decimal(New Integer() {100000, 0, 0, 0})
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 94)
        Me.Label2.Margin = New System.Windows.Forms.Padding(5)
        Me.Label2.Name = "LabelNC5"
        Me.Label2.Size = New System.Drawing.Size(94, 16)
        Me.Label2.TabIndex = 1296
        Me.Label2.Text = "Column width :"
        '
        'LimitSpinBox
        '
        Me.LimitSpinBox.Location = New System.Drawing.Point(216, 38)
        Me.LimitSpinBox.Margin = New System.Windows.Forms.Padding(5)
        Me.LimitSpinBox.Maximum = New Decimal(New Integer() {5, 0, 0, -2147483648})
        Me.LimitSpinBox.Minimum = New Decimal(New Integer() {32, 0, 0, -2147483648})
        Me.LimitSpinBox.Name = "SpinBoxNC11"
        Me.LimitSpinBox.Size = New System.Drawing.Size(47, 24)
        Me.LimitSpinBox.TabIndex = 1
        Me.LimitSpinBox.Tag = "OptReportingSpreadsheetMarginLeft"
        Me.LimitSpinBox.Value = New Decimal(New Integer() {32, 0, 0, -2147483648})
        '
        'SpinBox2
        '
        Me.SpinBox2.Location = New System.Drawing.Point(216, 84)
        Me.SpinBox2.Margin = New System.Windows.Forms.Padding(5)
        Me.SpinBox2.Maximum = New Decimal(New Integer() {5, 0, 0, -2147483648})
        Me.SpinBox2.Minimum = New Decimal(New Integer() {32, 0, 0, -2147483648})
        Me.SpinBox2.Name = "SpinBoxNC7"
        Me.SpinBox2.Size = New System.Drawing.Size(47, 24)
        Me.SpinBox2.TabIndex = 2
        Me.SpinBox2.Tag = "OptReportingSpreadsheetMarginBottom"
        Me.SpinBox2.Value = New Decimal(New Integer() {5, 0, 0, -2147483648})
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Segoe UI", 11.0!)
        Me.Label6.Location = New System.Drawing.Point(152, 46)
        Me.Label6.Margin = New System.Windows.Forms.Padding(5)
        Me.Label6.Name = "LabelNC6"
        Me.Label6.Size = New System.Drawing.Size(61, 23)
        Me.Label6.TabIndex = 1300
        Me.Label6.Text = "x 1000"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 11.0!)
        Me.Label1.Location = New System.Drawing.Point(152, 92)
        Me.Label1.Margin = New System.Windows.Forms.Padding(5)
        Me.Label1.Name = "LabelNC4"
        Me.Label1.Size = New System.Drawing.Size(61, 23)
        Me.Label1.TabIndex = 1297
        Me.Label1.Text = "x 1000"
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.PanelHeadingUnderlineTop5)
        Me.TabPage1.Controls.Add(Me.PanelHeadingUnderlineTop6)
        Me.TabPage1.Location = New System.Drawing.Point(4, 25)
        Me.TabPage1.Name = Global.Charting.StringTable5.GetResourceId(75207)
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(10)
        Me.TabPage1.Size = New System.Drawing.Size(514, 539)
        Me.TabPage1.TabIndex = 2
        Me.TabPage1.Text = Global.Charting.StringTable5.GetResourceId(85578)
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'PanelHeadingUnderlineTop5
        '
        Me.PanelHeadingUnderlineTop5.Controls.Add(Me.Label8)
        Me.PanelHeadingUnderlineTop5.Controls.Add(Me.Label7)
        Me.PanelHeadingUnderlineTop5.Controls.Add(Me.SpinBox5)
        Me.PanelHeadingUnderlineTop5.Controls.Add(Me.SpinBox6)
        Me.PanelHeadingUnderlineTop5.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelHeadingUnderlineTop5.LabelText = Global.Charting.StringTable5.GetResourceId(85601)
        Me.PanelHeadingUnderlineTop5.Location = New System.Drawing.Point(10, 117)
        Me.PanelHeadingUnderlineTop5.Name = Global.Charting.StringTable5.GetResourceId(81794)
        Me.PanelHeadingUnderlineTop5.Size = New System.Drawing.Size(494, 118)
        Me.PanelHeadingUnderlineTop5.TabIndex = 2
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(8, 38)
        Me.Label8.Margin = New System.Windows.Forms.Padding(5)
        Me.Label8.Name = Global.Charting.StringTable5.GetResourceId(2685)
        Me.Label8.Size = New System.Drawing.Size(262, 16)
        Me.Label8.TabIndex = 12
        Me.Label8.Text = Global.Charting.StringTable5.GetResourceId(85638)
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(8, 66)
        Me.Label7.Margin = New System.Windows.Forms.Padding(5)
        Me.Label7.Name = Global.Charting.StringTable5.GetResourceId(2742)
        Me.Label7.Size = New System.Drawing.Size(281, 16)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = Global.Charting.StringTable5.GetResourceId(85723)
        '
        'SpinBox5
        '
        Me.SpinBox5.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.SpinBox5.Location = New System.Drawing.Point(299, 64)
        Me.SpinBox5.Margin = New System.Windows.Forms.Padding(5)
        Me.SpinBox5.Maximum = New Decimal(New Integer() {50000, 0, 0, 0})
        Me.SpinBox5.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.SpinBox5.Name = Global.Charting.StringTable5.GetResourceId(85814)
        Me.SpinBox5.Size = New System.Drawing.Size(101, 24)
        Me.SpinBox5.TabIndex = 4
        Me.SpinBox5.Tag = Global.Charting.StringTable5.GetResourceId(20285)
        Me.SpinBox5.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'SpinBox6
        '
        Me.SpinBox6.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.SpinBox6.Location = New System.Drawing.Point(299, 36)
        Me.SpinBox6.Margin = New System.Windows.Forms.Padding(5)
        Me.SpinBox6.Maximum = New Decimal(New Integer() {50000, 0, 0, 0})
        Me.SpinBox6.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.SpinBox6.Name = Global.Charting.StringTable5.GetResourceId(85855)
        Me.SpinBox6.Size = New System.Drawing.Size(101, 24)
        Me.SpinBox6.TabIndex = 3
        Me.SpinBox6.Tag = Global.Charting.StringTable5.GetResourceId(9082)
        Me.SpinBox6.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'PanelHeadingUnderlineTop6
        '
        Me.PanelHeadingUnderlineTop6.Controls.Add(Me.Label4)
        Me.PanelHeadingUnderlineTop6.Controls.Add(Me.Label3)
        Me.PanelHeadingUnderlineTop6.Controls.Add(Me.SpinBox4)
        Me.PanelHeadingUnderlineTop6.Controls.Add(Me.SpinBox3)
        Me.PanelHeadingUnderlineTop6.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelHeadingUnderlineTop6.LabelText = Global.Charting.StringTable5.GetResourceId(85896)
        Me.PanelHeadingUnderlineTop6.Location = New System.Drawing.Point(10, 10)
        Me.PanelHeadingUnderlineTop6.Name = Global.Charting.StringTable5.GetResourceId(85931)
        Me.PanelHeadingUnderlineTop6.Size = New System.Drawing.Size(494, 107)
        Me.PanelHeadingUnderlineTop6.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(8, 38)
        Me.Label4.Margin = New System.Windows.Forms.Padding(5)
        Me.Label4.Name = Global.Charting.StringTable5.GetResourceId(14048)
        Me.Label4.Size = New System.Drawing.Size(254, 16)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = Global.Charting.StringTable5.GetResourceId(85982)
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 66)
        Me.Label3.Margin = New System.Windows.Forms.Padding(5)
        Me.Label3.Name = Global.Charting.StringTable5.GetResourceId(14978)
        Me.Label3.Size = New System.Drawing.Size(273, 16)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = Global.Charting.StringTable5.GetResourceId(86065)
        '
        'SpinBox4
        '
        Me.SpinBox4.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.SpinBox4.Location = New System.Drawing.Point(299, 64)
        Me.SpinBox4.Margin = New System.Windows.Forms.Padding(5)
        Me.SpinBox4.Maximum = New Decimal(New Integer() {50000, 0, 0, 0})
        Me.SpinBox4.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.SpinBox4.Name = Global.Charting.StringTable5.GetResourceId(86154)
        Me.SpinBox4.Size = New System.Drawing.Size(101, 24)
        Me.SpinBox4.TabIndex = 2
        Me.SpinBox4.Tag = Global.Charting.StringTable5.GetResourceId(20285)
        Me.SpinBox4.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'SpinBox3
        '
        Me.SpinBox3.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.SpinBox3.Location = New System.Drawing.Point(299, 36)
        Me.SpinBox3.Margin = New System.Windows.Forms.Padding(5)
        Me.SpinBox3.Maximum = New Decimal(New Integer() {50000, 0, 0, 0})
        Me.SpinBox3.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.SpinBox3.Name = Global.Charting.StringTable5.GetResourceId(86193)
        Me.SpinBox3.Size = New System.Drawing.Size(101, 24)
        Me.SpinBox3.TabIndex = 1
        Me.SpinBox3.Tag = Global.Charting.StringTable5.GetResourceId(9082)
        Me.SpinBox3.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.PanelHeadingUnderlineTop7)
        Me.TabPage2.Controls.Add(Me.PanelHeadingUnderlineTop9)
        Me.TabPage2.Controls.Add(Me.PanelHeadingUnderlineTop8)
        Me.TabPage2.Location = New System.Drawing.Point(4, 25)
        Me.TabPage2.Name = "TabPage3"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(10)
        Me.TabPage2.Size = New System.Drawing.Size(514, 539)
        Me.TabPage2.TabIndex = 3
        Me.TabPage2.Text = "Other"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'PanelHeadingUnderlineTop7
        '
        Me.PanelHeadingUnderlineTop7.Controls.Add(Me.CheckBox1)
        Me.PanelHeadingUnderlineTop7.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelHeadingUnderlineTop7.LabelText = "Settings method"
        Me.PanelHeadingUnderlineTop7.Location = New System.Drawing.Point(10, 174)
        Me.PanelHeadingUnderlineTop7.Name = "PanelHeadingUnderlineTop6"
        Me.PanelHeadingUnderlineTop7.Size = New System.Drawing.Size(494, 82)
        Me.PanelHeadingUnderlineTop7.TabIndex = 2
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(11, 36)
        Me.CheckBox1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CheckBox1.Name = "CheckBoxNC6"
        Me.CheckBox1.Size = New System.Drawing.Size(230, 20)
        Me.CheckBox1.TabIndex = 2
        Me.CheckBox1.Tag = "OptOtherOrderPrompts"
        Me.CheckBox1.Text = "Sort settings screens in entry order"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'PanelHeadingUnderlineTop9
        '
        Me.PanelHeadingUnderlineTop9.Controls.Add(Me.CheckBox2)
        Me.PanelHeadingUnderlineTop9.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelHeadingUnderlineTop9.LabelText = "Run source files in other programs"
        Me.PanelHeadingUnderlineTop9.Location = New System.Drawing.Point(10, 92)
        Me.PanelHeadingUnderlineTop9.Name = "PanelHeadingUnderlineTop7"
        Me.PanelHeadingUnderlineTop9.Size = New System.Drawing.Size(494, 82)
        Me.PanelHeadingUnderlineTop9.TabIndex = 3
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(11, 36)
        Me.CheckBox2.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CheckBox2.Name = "CheckBoxNC3"
        Me.CheckBox2.Size = New System.Drawing.Size(426, 20)
        Me.CheckBox2.TabIndex = 2
        Me.CheckBox2.Tag = "OptOtherOpenPrograms"
        Me.CheckBox2.Text = "When double clicking on output files in the Files folders, open in other programs" & _
            "."
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'PanelHeadingUnderlineTop8
        '
        Me.PanelHeadingUnderlineTop8.Controls.Add(Me.Label5)
        Me.PanelHeadingUnderlineTop8.Controls.Add(Me.ComboBox1)
        Me.PanelHeadingUnderlineTop8.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelHeadingUnderlineTop8.LabelText = "Backup files format"
        Me.PanelHeadingUnderlineTop8.Location = New System.Drawing.Point(10, 10)
        Me.PanelHeadingUnderlineTop8.Name = "PanelHeadingUnderlineTop8"
        Me.PanelHeadingUnderlineTop8.Size = New System.Drawing.Size(494, 82)
        Me.PanelHeadingUnderlineTop8.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(8, 38)
        Me.Label5.Margin = New System.Windows.Forms.Padding(5)
        Me.Label5.Name = "LabelNC15"
        Me.Label5.Size = New System.Drawing.Size(127, 16)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "Backup files format : "
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"SSPack", "Debug"})
        Me.ComboBox1.Location = New System.Drawing.Point(145, 35)
        Me.ComboBox1.Margin = New System.Windows.Forms.Padding(5, 5, 0, 5)
        Me.ComboBox1.Name = "ComboBoxNC1"
        Me.ComboBox1.Size = New System.Drawing.Size(303, 24)
        Me.ComboBox1.TabIndex = 1
        Me.ComboBox1.Tag = "OptOtherCompressionType"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.PanelHeadingUnderlineTop10)
        Me.TabPage3.Location = New System.Drawing.Point(4, 25)
        Me.TabPage3.Name = "TabPage4"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(10)
        Me.TabPage3.Size = New System.Drawing.Size(514, 539)
        Me.TabPage3.TabIndex = 4
        Me.TabPage3.Text = "Database"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'PanelHeadingUnderlineTop10
        '
        Me.PanelHeadingUnderlineTop10.Controls.Add(Me.OptionsLayoutPanel)
        Me.PanelHeadingUnderlineTop10.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelHeadingUnderlineTop10.LabelText = "Database settings"
        Me.PanelHeadingUnderlineTop10.Location = New System.Drawing.Point(10, 10)
        Me.PanelHeadingUnderlineTop10.Name = "PanelHeadingUnderlineTop5"
        Me.PanelHeadingUnderlineTop10.Padding = New System.Windows.Forms.Padding(8, 10, 0, 0)
        Me.PanelHeadingUnderlineTop10.Size = New System.Drawing.Size(494, 500)
        Me.PanelHeadingUnderlineTop10.TabIndex = 4
        '
        'OptionsLayoutPanel
        '
        Me.OptionsLayoutPanel.AutoSize = True
        Me.OptionsLayoutPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.OptionsLayoutPanel.ColumnCount = 2
        Me.OptionsLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 82.52032!))
        Me.OptionsLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 17.47968!))
        Me.OptionsLayoutPanel.Controls.Add(Me.NoteLabel15, 0, 0)
        Me.OptionsLayoutPanel.Controls.Add(Me.NoteLabel18, 0, 4)
        Me.OptionsLayoutPanel.Controls.Add(Me.ChangeUserDataDirButton, 1, 3)
        Me.OptionsLayoutPanel.Controls.Add(Me.InstallDirectoryLabel, 0, 1)
        Me.OptionsLayoutPanel.Controls.Add(Me.TempDirectoryLabel, 0, 5)
        Me.OptionsLayoutPanel.Controls.Add(Me.NoteLabel16, 0, 2)
        Me.OptionsLayoutPanel.Controls.Add(Me.UserDataDirectoryLabel, 0, 3)
        Me.OptionsLayoutPanel.Controls.Add(Me.ChangeTempDataDirButton, 1, 5)
        Me.OptionsLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OptionsLayoutPanel.Location = New System.Drawing.Point(9, 29)
        Me.OptionsLayoutPanel.Name = "TableLayoutPanel3"
        Me.OptionsLayoutPanel.RowCount = 6
        Me.OptionsLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.OptionsLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.OptionsLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.OptionsLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.OptionsLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.OptionsLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.OptionsLayoutPanel.Size = New System.Drawing.Size(484, 470)
        Me.OptionsLayoutPanel.TabIndex = 5
        '
        'NoteLabel15
        '
        Me.NoteLabel15.AutoSize = True
        Me.NoteLabel15.Location = New System.Drawing.Point(3, 0)
        Me.NoteLabel15.Name = "LabelNC17"
        Me.NoteLabel15.Size = New System.Drawing.Size(115, 16)
        Me.NoteLabel15.TabIndex = 4
        Me.NoteLabel15.Tag = ""
        Me.NoteLabel15.Text = "Benchmark databases"
        '
        'NoteLabel18
        '
        Me.NoteLabel18.AutoSize = True
        Me.NoteLabel18.Location = New System.Drawing.Point(3, 125)
        Me.NoteLabel18.Margin = New System.Windows.Forms.Padding(3, 20, 3, 0)
        Me.NoteLabel18.Name = "LabelNC18"
        Me.NoteLabel18.Size = New System.Drawing.Size(349, 32)
        Me.NoteLabel18.TabIndex = 6
        Me.NoteLabel18.Tag = ""
        Me.NoteLabel18.Text = "Compare databases with benchmarks at the end of each run."
        '
        'ChangeUserDataDirButton
        '
        Me.ChangeUserDataDirButton.Location = New System.Drawing.Point(402, 76)
        Me.ChangeUserDataDirButton.Name = "ButtonNC7"
        Me.ChangeUserDataDirButton.Size = New System.Drawing.Size(79, 26)
        Me.ChangeUserDataDirButton.TabIndex = 7
        Me.ChangeUserDataDirButton.Tag = "PanelBenchmarks"
        Me.ChangeUserDataDirButton.Text = "Set"
        Me.ChangeUserDataDirButton.UseVisualStyleBackColor = True
        '
        'InstallDirectoryLabel
        '
        Me.InstallDirectoryLabel.AutoSize = True
        Me.InstallDirectoryLabel.Font = New System.Drawing.Font("Segoe UI", 7.6!, System.Drawing.FontStyle.Bold)
        Me.InstallDirectoryLabel.Location = New System.Drawing.Point(3, 21)
        Me.InstallDirectoryLabel.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.InstallDirectoryLabel.Name = "LabelNC21"
        Me.InstallDirectoryLabel.Size = New System.Drawing.Size(217, 16)
        Me.InstallDirectoryLabel.TabIndex = 1
        Me.InstallDirectoryLabel.Tag = "NameBenchChecks"
        Me.InstallDirectoryLabel.Text = "Check databases against benchmarks"
        '
        'TempDirectoryLabel
        '
        Me.TempDirectoryLabel.AutoSize = True
        Me.TempDirectoryLabel.Font = New System.Drawing.Font("Segoe UI", 7.6!, System.Drawing.FontStyle.Bold)
        Me.TempDirectoryLabel.Location = New System.Drawing.Point(3, 162)
        Me.TempDirectoryLabel.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.TempDirectoryLabel.Name = "LabelNC27"
        Me.TempDirectoryLabel.Size = New System.Drawing.Size(217, 16)
        Me.TempDirectoryLabel.TabIndex = 3
        Me.TempDirectoryLabel.Tag = "NameBenchChards"
        Me.TempDirectoryLabel.Text = "Check databases against benchmarks"
        '
        'NoteLabel16
        '
        Me.NoteLabel16.AutoSize = True
        Me.NoteLabel16.Location = New System.Drawing.Point(3, 57)
        Me.NoteLabel16.Margin = New System.Windows.Forms.Padding(3, 20, 3, 0)
        Me.NoteLabel16.Name = "LabelNC28"
        Me.NoteLabel16.Size = New System.Drawing.Size(237, 16)
        Me.NoteLabel16.TabIndex = 5
        Me.NoteLabel16.Tag = ""
        Me.NoteLabel16.Text = "Set chard last record parameters for chards."
        '
        'UserDataDirectoryLabel
        '
        Me.UserDataDirectoryLabel.AutoSize = True
        Me.UserDataDirectoryLabel.Font = New System.Drawing.Font("Segoe UI", 7.6!, System.Drawing.FontStyle.Bold)
        Me.UserDataDirectoryLabel.Location = New System.Drawing.Point(3, 78)
        Me.UserDataDirectoryLabel.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.UserDataDirectoryLabel.Name = "LabelNC36"
        Me.UserDataDirectoryLabel.Size = New System.Drawing.Size(217, 16)
        Me.UserDataDirectoryLabel.TabIndex = 2
        Me.UserDataDirectoryLabel.Tag = "NameBenchRecData"
        Me.UserDataDirectoryLabel.Text = "Check databases against benchmarks"
        '
        'ChangeTempDataDirButton
        '
        Me.ChangeTempDataDirButton.Location = New System.Drawing.Point(402, 160)
        Me.ChangeTempDataDirButton.Name = "ButtonNC5"
        Me.ChangeTempDataDirButton.Size = New System.Drawing.Size(79, 26)
        Me.ChangeTempDataDirButton.TabIndex = 8
        Me.ChangeTempDataDirButton.Tag = "PanelRecord"
        Me.ChangeTempDataDirButton.Text = "Set"
        Me.ChangeTempDataDirButton.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel2.Location = New System.Drawing.Point(549, 5)
        Me.Panel2.Name = "PanelNC3"
        Me.Panel2.Size = New System.Drawing.Size(5, 590)
        Me.Panel2.TabIndex = 4
        '
        'HeaderBorderPanel
        '
        Me.HeaderBorderPanel.Controls.Add(Me.Panel1)
        Me.HeaderBorderPanel.Dock = System.Windows.Forms.DockStyle.Right
        Me.HeaderBorderPanel.Location = New System.Drawing.Point(554, 5)
        Me.HeaderBorderPanel.Name = "PanelBlueBorder2"
        Me.HeaderBorderPanel.Padding = New System.Windows.Forms.Padding(1)
        Me.HeaderBorderPanel.Size = New System.Drawing.Size(205, 590)
        Me.HeaderBorderPanel.TabIndex = 3
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(251, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.Panel1.Controls.Add(Me.RichTextBox1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(1, 1)
        Me.Panel1.Name = "PanelNC2"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel1.Size = New System.Drawing.Size(203, 588)
        Me.Panel1.TabIndex = 6
        '
        'RichTextBox1
        '
        Me.RichTextBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(251, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.RichTextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RichTextBox1.DetectUrls = False
        Me.RichTextBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RichTextBox1.Location = New System.Drawing.Point(5, 5)
        Me.RichTextBox1.Name = "OptionDescBox"
        Me.RichTextBox1.ReadOnly = True
        Me.RichTextBox1.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.RichTextBox1.Size = New System.Drawing.Size(193, 578)
        Me.RichTextBox1.TabIndex = 0
        Me.RichTextBox1.TabStop = False
        Me.RichTextBox1.Text = ""
        '
        'FooterPanel
        '
        Me.FooterPanel.Controls.Add(Me.Button1)
        Me.FooterPanel.Controls.Add(Me.Button2)
        Me.FooterPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FooterPanel.Location = New System.Drawing.Point(5, 595)
        Me.FooterPanel.Name = "PanelNC1"
        Me.FooterPanel.Size = New System.Drawing.Size(754, 45)
        Me.FooterPanel.TabIndex = 1
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Location = New System.Drawing.Point(654, 5)
        Me.Button1.Name = "CancelButton"
        Me.Button1.Size = New System.Drawing.Size(100, 35)
        Me.Button1.TabIndex = 2
        Me.Button1.Tag = "CancelButton"
        Me.Button1.Text = "Cancel"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.Location = New System.Drawing.Point(549, 5)
        Me.Button2.Name = "OKButton"
        Me.Button2.Size = New System.Drawing.Size(100, 35)
        Me.Button2.TabIndex = 1
        Me.Button2.Tag = "OKButton"
        Me.Button2.Text = "OK"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'ItemContextMenu
        '
        Me.ItemContextMenu.Font = New System.Drawing.Font("Segoe UI", 7.6!)
        Me.ItemContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenuItem, Me.EditMenuItem, Me.FirstSeparator, Me.ViewMenuItem, Me.ToolsMenuItem, Me.HelpMenuItem, Me.SecondSeparator, Me.OptionsMenuItem, Me.ExitMenuItem})
        Me.ItemContextMenu.Name = "RightClickImage"
        Me.ItemContextMenu.ShowImageMargin = False
        Me.ItemContextMenu.Size = New System.Drawing.Size(127, 170)
        '
        'FileMenuItem
        '
        Me.FileMenuItem.Name = "MenuItem11"
        Me.FileMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.FileMenuItem.Size = New System.Drawing.Size(126, 22)
        Me.FileMenuItem.Text = "&Undo"
        '
        'EditMenuItem
        '
        Me.EditMenuItem.Name = "MenuItem12"
        Me.EditMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Y), System.Windows.Forms.Keys)
        Me.EditMenuItem.Size = New System.Drawing.Size(126, 22)
        Me.EditMenuItem.Text = "&Redo"
        '
        'FirstSeparator
        '
        Me.FirstSeparator.Name = "ToolStripSeparator3"
        Me.FirstSeparator.Size = New System.Drawing.Size(123, 6)
        '
        'ViewMenuItem
        '
        Me.ViewMenuItem.Name = "MenuItem7"
        Me.ViewMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.ViewMenuItem.Size = New System.Drawing.Size(126, 22)
        Me.ViewMenuItem.Text = "Cu&t"
        '
        'ToolsMenuItem
        '
        Me.ToolsMenuItem.Name = "MenuItem8"
        Me.ToolsMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.ToolsMenuItem.Size = New System.Drawing.Size(126, 22)
        Me.ToolsMenuItem.Text = "&Copy"
        '
        'HelpMenuItem
        '
        Me.HelpMenuItem.Name = "MenuItem9"
        Me.HelpMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.HelpMenuItem.Size = New System.Drawing.Size(126, 22)
        Me.HelpMenuItem.Text = "&Paste"
        '
        'SecondSeparator
        '
        Me.SecondSeparator.Name = "ToolStripSeparator4"
        Me.SecondSeparator.Size = New System.Drawing.Size(123, 6)
        '
        'OptionsMenuItem
        '
        Me.OptionsMenuItem.Name = "MenuItem1"
        Me.OptionsMenuItem.Size = New System.Drawing.Size(126, 22)
        Me.OptionsMenuItem.Text = "Select &All"
        '
        'ExitMenuItem
        '
        Me.ExitMenuItem.Name = "MenuItem2"
        Me.ExitMenuItem.Size = New System.Drawing.Size(126, 22)
        Me.ExitMenuItem.Text = "Select &None"
        '
        'TrayContextMenu
        '
        Me.TrayContextMenu.Font = New System.Drawing.Font("Segoe UI", 7.6!)
        Me.TrayContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ShowMenuItem, Me.HideMenuItem, Me.ThirdSeparator, Me.SaveMenuItem, Me.LoadMenuItem, Me.ResetMenuItem, Me.FourthSeparator, Me.CloseMenuItem, Me.AboutMenuItem})
        Me.TrayContextMenu.Name = "RightClickImage"
        Me.TrayContextMenu.ShowImageMargin = False
        Me.TrayContextMenu.Size = New System.Drawing.Size(127, 170)
        '
        'ShowMenuItem
        '
        Me.ShowMenuItem.Name = "MenuItem3"
        Me.ShowMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.ShowMenuItem.Size = New System.Drawing.Size(126, 22)
        Me.ShowMenuItem.Text = "&Undo"
        '
        'HideMenuItem
        '
        Me.HideMenuItem.Name = "MenuItem4"
        Me.HideMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Y), System.Windows.Forms.Keys)
        Me.HideMenuItem.Size = New System.Drawing.Size(126, 22)
        Me.HideMenuItem.Text = "&Redo"
        '
        'ThirdSeparator
        '
        Me.ThirdSeparator.Name = "ToolStripSeparator1"
        Me.ThirdSeparator.Size = New System.Drawing.Size(123, 6)
        '
        'SaveMenuItem
        '
        Me.SaveMenuItem.Name = "MenuItem5"
        Me.SaveMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.SaveMenuItem.Size = New System.Drawing.Size(126, 22)
        Me.SaveMenuItem.Text = "Cu&t"
        '
        'LoadMenuItem
        '
        Me.LoadMenuItem.Name = "MenuItem6"
        Me.LoadMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.LoadMenuItem.Size = New System.Drawing.Size(126, 22)
        Me.LoadMenuItem.Text = "&Copy"
        '
        'ResetMenuItem
        '
        Me.ResetMenuItem.Name = "MenuItem10"
        Me.ResetMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.ResetMenuItem.Size = New System.Drawing.Size(126, 22)
        Me.ResetMenuItem.Text = "&Paste"
        '
        'FourthSeparator
        '
        Me.FourthSeparator.Name = "ToolStripSeparator2"
        Me.FourthSeparator.Size = New System.Drawing.Size(123, 6)
        '
        'CloseMenuItem
        '
        Me.CloseMenuItem.Name = "MenuItem13"
        Me.CloseMenuItem.Size = New System.Drawing.Size(126, 22)
        Me.CloseMenuItem.Text = "Select &All"
        '
        'AboutMenuItem
        '
        Me.AboutMenuItem.Name = "MenuItem14"
        Me.AboutMenuItem.Size = New System.Drawing.Size(126, 22)
        Me.AboutMenuItem.Text = "Select &None"
        '
        'OptionsFrm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(764, 640)
        Me.Controls.Add(Me.FormBackPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "OptionsFrm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Options"
        Me.FormBackPanel.ResumeLayout(False)
        Me.BlueBorderPanel.ResumeLayout(False)
        Me.NcPanelMain.ResumeLayout(False)
        Me.ContentPanel.ResumeLayout(False)
        Me.MainTabControl.ResumeLayout(False)
        Me.FirstTabPage.ResumeLayout(False)
        Me.PanelHeadingUnderlineTop1.ResumeLayout(False)
        Me.PanelHeadingUnderlineTop1.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.LeftPanel.ResumeLayout(False)
        Me.LeftPanel.PerformLayout()
        Me.PanelHeadingUnderlineTop2.ResumeLayout(False)
        Me.PanelHeadingUnderlineTop2.PerformLayout()
        Me.PanelHeadingUnderlineTop3.ResumeLayout(False)
        Me.PanelHeadingUnderlineTop3.PerformLayout()
        Me.SecondTabPage.ResumeLayout(False)
        Me.PanelHeadingUnderlineTop4.ResumeLayout(False)
        Me.PanelHeadingUnderlineTop4.PerformLayout()
        CType(Me.SpinBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LimitSpinBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpinBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage1.ResumeLayout(False)
        Me.PanelHeadingUnderlineTop5.ResumeLayout(False)
        Me.PanelHeadingUnderlineTop5.PerformLayout()
        CType(Me.SpinBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpinBox6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelHeadingUnderlineTop6.ResumeLayout(False)
        Me.PanelHeadingUnderlineTop6.PerformLayout()
        CType(Me.SpinBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpinBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.PanelHeadingUnderlineTop7.ResumeLayout(False)
        Me.PanelHeadingUnderlineTop7.PerformLayout()
        Me.PanelHeadingUnderlineTop9.ResumeLayout(False)
        Me.PanelHeadingUnderlineTop9.PerformLayout()
        Me.PanelHeadingUnderlineTop8.ResumeLayout(False)
        Me.PanelHeadingUnderlineTop8.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.PanelHeadingUnderlineTop10.ResumeLayout(False)
        Me.PanelHeadingUnderlineTop10.PerformLayout()
        Me.OptionsLayoutPanel.ResumeLayout(False)
        Me.OptionsLayoutPanel.PerformLayout()
        Me.HeaderBorderPanel.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.FooterPanel.ResumeLayout(False)
        Me.ItemContextMenu.ResumeLayout(False)
        Me.TrayContextMenu.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
