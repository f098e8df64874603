Namespace PASS_2010
Partial Class LineDetailFrm
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Me.PanelFormBack = New Global.Controls.PanelFormBack()
        Me.PanelBlueBorder = New Global.Controls.PanelBlueBorder()
        Me.FourthPanel = New Global.Controls.PanelNC()
        Me.PanelNC10 = New Global.Controls.PanelNC()
        Me.FourthHeadingUnderline = New Global.Controls.HeadingUnderline()
        Me.TransparencySpin = New Global.Controls.SpinBoxNC()
        Me.TransparencyLineDefaultRadio = New Global.Controls.RadioButtonNC()
        Me.TransparencyCustomRadio = New Global.Controls.RadioButtonNC()
        Me.PanelNC7 = New Global.Controls.PanelNC()
        Me.FirstHeadingUnderline = New Global.Controls.HeadingUnderline()
        Me.PanelNC9 = New Global.Controls.PanelNC()
        Me.FirstLabel = New Global.Controls.LabelNC()
        Me.TransparencyHintLabel = New Global.Controls.LabelNC()
        Me.StartCapsButton = New Global.Controls.DropDownButton()
        Me.EndCapsButton = New Global.Controls.DropDownButton()
        Me.PatternLabel = New Global.Controls.LabelNC()
        Me.PatternButton = New Global.Controls.DropDownButton()
        Me.RadioButton13 = New Global.Controls.RadioButtonNC()
        Me.RadioButton14 = New Global.Controls.RadioButtonNC()
        Me.PanelNC6 = New Global.Controls.PanelNC()
        Me.SecondHeadingUnderline = New Global.Controls.HeadingUnderline()
        Me.SpinBox2 = New Global.Controls.SpinBoxNC()
        Me.RadioButton11 = New Global.Controls.RadioButtonNC()
        Me.RadioButton12 = New Global.Controls.RadioButtonNC()
        Me.PanelNC5 = New Global.Controls.PanelNC()
        Me.ThirdHeadingUnderline = New Global.Controls.HeadingUnderline()
        Me.RadioButton8 = New Global.Controls.RadioButtonNC()
        Me.RadioButton9 = New Global.Controls.RadioButtonNC()
        Me.RadioButton10 = New Global.Controls.RadioButtonNC()
        Me.SplitButton3 = New Global.Controls.SplitButton()
        Me.FifthPanel = New Global.Controls.PanelNC()
        Me.EleventhLabel = New Global.Controls.LabelNC()
        Me.DropDownButton = New Global.Controls.DropDownButton()
        Me.PanelNC8 = New Global.Controls.PanelNC()
        Me.Label = New Global.Controls.LabelNC()
        Me.Label2 = New Global.Controls.LabelNC()
        Me.PanelBlueBorder2 = New Global.Controls.PanelBlueBorder()
        Me.PictureBox = New Global.Controls.PictureBoxNC()
        Me.PanelBlueBorder3 = New Global.Controls.PanelBlueBorder()
        Me.PictureBox2 = New Global.Controls.PictureBoxNC()
        Me.Panel = New System.Windows.Forms.Panel()
        Me.Button = New Global.Controls.ButtonNC()
        Me.Button3 = New Global.Controls.ButtonNC()
        Me.Button2 = New Global.Controls.ButtonNC()
        Me.PanelNC = New Global.Controls.PanelNC()
        Me.PanelNC2 = New Global.Controls.PanelNC()
        Me.SplitButton = New Global.Controls.SplitButton()
        Me.HeadingLine = New Global.Controls.HeadingLine()
        Me.RadioButton = New Global.Controls.RadioButtonNC()
        Me.RadioButton2 = New Global.Controls.RadioButtonNC()
        Me.PanelNC3 = New Global.Controls.PanelNC()
        Me.SpinBox = New Global.Controls.SpinBoxNC()
        Me.HeadingLine2 = New Global.Controls.HeadingLine()
        Me.RadioButton3 = New Global.Controls.RadioButtonNC()
        Me.RadioButton4 = New Global.Controls.RadioButtonNC()
        Me.PanelNC4 = New Global.Controls.PanelNC()
        Me.HeadingLine3 = New Global.Controls.HeadingLine()
        Me.RadioButton5 = New Global.Controls.RadioButtonNC()
        Me.RadioButton6 = New Global.Controls.RadioButtonNC()
        Me.RadioButton7 = New Global.Controls.RadioButtonNC()
        Me.SplitButton2 = New Global.Controls.SplitButton()
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me._components)
        Me.PanelFormBack.SuspendLayout()
        Me.PanelBlueBorder.SuspendLayout()
        Me.FourthPanel.SuspendLayout()
        Me.PanelNC10.SuspendLayout()
        CType(Me.TransparencySpin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelNC7.SuspendLayout()
        Me.PanelNC9.SuspendLayout()
        Me.PanelNC6.SuspendLayout()
        CType(Me.SpinBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelNC5.SuspendLayout()
        Me.FifthPanel.SuspendLayout()
        Me.PanelNC8.SuspendLayout()
        Me.PanelBlueBorder2.SuspendLayout()
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelBlueBorder3.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel.SuspendLayout()
        Me.PanelNC.SuspendLayout()
        Me.PanelNC2.SuspendLayout()
        Me.PanelNC3.SuspendLayout()
        CType(Me.SpinBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelNC4.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelFormBack
        '
        Me.PanelFormBack.Controls.Add(Me.PanelBlueBorder)
        Me.PanelFormBack.Controls.Add(Me.PanelNC8)
        Me.PanelFormBack.Controls.Add(Me.Panel)
        Me.PanelFormBack.Location = New System.Drawing.Point(0, 0)
        Me.PanelFormBack.Name = "PanelFormBack"
        Me.PanelFormBack.Padding = New System.Windows.Forms.Padding(5, 5, 0, 0)
        Me.PanelFormBack.Size = New System.Drawing.Size(524, 661)
        Me.PanelFormBack.TabIndex = 0
        '
        'PanelBlueBorder
        '
        Me.PanelBlueBorder.Controls.Add(Me.FourthPanel)
        Me.PanelBlueBorder.Location = New System.Drawing.Point(5, 5)
        Me.PanelBlueBorder.Name = "PanelBlueBorder54"
        Me.PanelBlueBorder.Padding = New System.Windows.Forms.Padding(1)
        Me.PanelBlueBorder.Size = New System.Drawing.Size(342, 611)
        Me.PanelBlueBorder.TabIndex = 1
        '
        'FourthPanel
        '
        Me.FourthPanel.BackColor = System.Drawing.Color.White
        Me.FourthPanel.Controls.Add(Me.PanelNC10)
        Me.FourthPanel.Controls.Add(Me.PanelNC7)
        Me.FourthPanel.Controls.Add(Me.PanelNC6)
        Me.FourthPanel.Controls.Add(Me.PanelNC5)
        Me.FourthPanel.Controls.Add(Me.FifthPanel)
        Me.FourthPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FourthPanel.Location = New System.Drawing.Point(1, 1)
        Me.FourthPanel.Name = "PanelNC3"
        Me.FourthPanel.Padding = New System.Windows.Forms.Padding(10)
        Me.FourthPanel.Size = New System.Drawing.Size(340, 609)
        Me.FourthPanel.TabIndex = 2
        '
        'PanelNC10
        '
        Me.PanelNC10.Controls.Add(Me.FourthHeadingUnderline)
        Me.PanelNC10.Controls.Add(Me.TransparencySpin)
        Me.PanelNC10.Controls.Add(Me.TransparencyLineDefaultRadio)
        Me.PanelNC10.Controls.Add(Me.TransparencyCustomRadio)
        Me.PanelNC10.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelNC10.Location = New System.Drawing.Point(10, 502)
        Me.PanelNC10.Name = "PanelNC1"
        Me.PanelNC10.Size = New System.Drawing.Size(320, 97)
        Me.PanelNC10.TabIndex = 4
        '
        'FourthHeadingUnderline
        '
        Me.FourthHeadingUnderline.Dock = System.Windows.Forms.DockStyle.Top
        Me.FourthHeadingUnderline.LabelText = "Height"
        Me.FourthHeadingUnderline.Location = New System.Drawing.Point(0, 0)
        Me.FourthHeadingUnderline.Name = "HeadingUnderline2"
        Me.FourthHeadingUnderline.Size = New System.Drawing.Size(320, 21)
        Me.FourthHeadingUnderline.TabIndex = 557
        '
        'TransparencySpin
        '
        Me.TransparencySpin.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.TransparencySpin.Location = New System.Drawing.Point(95, 56)
        Me.TransparencySpin.Margin = New System.Windows.Forms.Padding(5)
        Me.TransparencySpin.Name = "SpinHeight"
        Me.TransparencySpin.Size = New System.Drawing.Size(53, 24)
        Me.TransparencySpin.TabIndex = 3
        '
        'TransparencyLineDefaultRadio
        '
        Me.TransparencyLineDefaultRadio.AutoSize = True
        Me.TransparencyLineDefaultRadio.Location = New System.Drawing.Point(8, 30)
        Me.TransparencyLineDefaultRadio.Margin = New System.Windows.Forms.Padding(5)
        Me.TransparencyLineDefaultRadio.Name = "Radio3"
        Me.TransparencyLineDefaultRadio.Size = New System.Drawing.Size(69, 20)
        Me.TransparencyLineDefaultRadio.TabIndex = 1
        Me.TransparencyLineDefaultRadio.TabStop = True
        Me.TransparencyLineDefaultRadio.Text = "Default"
        Me.TransparencyLineDefaultRadio.UseVisualStyleBackColor = True
        '
        'TransparencyCustomRadio
        '
        Me.TransparencyCustomRadio.AutoSize = True
        Me.TransparencyCustomRadio.Location = New System.Drawing.Point(8, 56)
        Me.TransparencyCustomRadio.Margin = New System.Windows.Forms.Padding(5)
        Me.TransparencyCustomRadio.Name = "Radio4"
        Me.TransparencyCustomRadio.Size = New System.Drawing.Size(77, 20)
        Me.TransparencyCustomRadio.TabIndex = 2
        Me.TransparencyCustomRadio.TabStop = True
        Me.TransparencyCustomRadio.Text = "CustomB"
        Me.TransparencyCustomRadio.UseVisualStyleBackColor = True
        '
        'PanelNC7
        '
        Me.PanelNC7.Controls.Add(Me.FirstHeadingUnderline)
        Me.PanelNC7.Controls.Add(Me.PanelNC9)
        Me.PanelNC7.Controls.Add(Me.RadioButton13)
        Me.PanelNC7.Controls.Add(Me.RadioButton14)
        Me.PanelNC7.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelNC7.Location = New System.Drawing.Point(10, 300)
        Me.PanelNC7.Name = "PanelNC47"
        Me.PanelNC7.Size = New System.Drawing.Size(320, 202)
        Me.PanelNC7.TabIndex = 3
        '
        'FirstHeadingUnderline
        '
        Me.FirstHeadingUnderline.Dock = System.Windows.Forms.DockStyle.Top
        Me.FirstHeadingUnderline.LabelText = "Thickness"
        Me.FirstHeadingUnderline.Location = New System.Drawing.Point(0, 0)
        Me.FirstHeadingUnderline.Name = "HeadingUnderline4"
        Me.FirstHeadingUnderline.Size = New System.Drawing.Size(320, 21)
        Me.FirstHeadingUnderline.TabIndex = 556
        '
        'PanelNC9
        '
        Me.PanelNC9.Controls.Add(Me.FirstLabel)
        Me.PanelNC9.Controls.Add(Me.TransparencyHintLabel)
        Me.PanelNC9.Controls.Add(Me.StartCapsButton)
        Me.PanelNC9.Controls.Add(Me.EndCapsButton)
        Me.PanelNC9.Controls.Add(Me.PatternLabel)
        Me.PanelNC9.Controls.Add(Me.PatternButton)
        Me.PanelNC9.Location = New System.Drawing.Point(86, 30)
        Me.PanelNC9.Name = "SpinThickBox"
        Me.PanelNC9.Size = New System.Drawing.Size(229, 159)
        Me.PanelNC9.TabIndex = 3
        '
        'FirstLabel
        '
        Me.FirstLabel.AutoSize = True
        Me.FirstLabel.Location = New System.Drawing.Point(6, 123)
        Me.FirstLabel.Margin = New System.Windows.Forms.Padding(5)
        Me.FirstLabel.Name = Global.Charting.StringTable5.GetResourceId(500)
        Me.FirstLabel.Size = New System.Drawing.Size(34, 16)
        Me.FirstLabel.TabIndex = 5
        Me.FirstLabel.Text = Global.Charting.StringTable5.GetResourceId(55723)
        '
        'TransparencyHintLabel
        '
        Me.TransparencyHintLabel.AutoSize = True
        Me.TransparencyHintLabel.Location = New System.Drawing.Point(6, 31)
        Me.TransparencyHintLabel.Margin = New System.Windows.Forms.Padding(5)
        Me.TransparencyHintLabel.Name = Global.Charting.StringTable5.GetResourceId(464)
        Me.TransparencyHintLabel.Size = New System.Drawing.Size(54, 16)
        Me.TransparencyHintLabel.TabIndex = 1
        Me.TransparencyHintLabel.Text = Global.Charting.StringTable5.GetResourceId(71358)
        '
        'StartCapsButton
        '
        Me.StartCapsButton.ButtonTextColor = System.Drawing.SystemColors.ControlText
        Me.StartCapsButton.Location = New System.Drawing.Point(70, 67)
        Me.StartCapsButton.Margin = New System.Windows.Forms.Padding(5)
        Me.StartCapsButton.Name = Global.Charting.StringTable5.GetResourceId(71276)
        Me.StartCapsButton.popupHelper = Nothing
        Me.StartCapsButton.Size = New System.Drawing.Size(56, 36)
        Me.StartCapsButton.TabIndex = 4
        Me.StartCapsButton.UseVisualStyleBackColor = True
        '
        'EndCapsButton
        '
        Me.EndCapsButton.ButtonTextColor = System.Drawing.SystemColors.ControlText
        Me.EndCapsButton.Location = New System.Drawing.Point(70, 113)
        Me.EndCapsButton.Margin = New System.Windows.Forms.Padding(5)
        Me.EndCapsButton.Name = Global.Charting.StringTable5.GetResourceId(71303)
        Me.EndCapsButton.popupHelper = Nothing
        Me.EndCapsButton.Size = New System.Drawing.Size(56, 36)
        Me.EndCapsButton.TabIndex = 6
        Me.EndCapsButton.UseVisualStyleBackColor = True
        '
        'PatternLabel
        '
        Me.PatternLabel.AutoSize = True
        Me.PatternLabel.Location = New System.Drawing.Point(6, 77)
        Me.PatternLabel.Margin = New System.Windows.Forms.Padding(5)
        Me.PatternLabel.Name = Global.Charting.StringTable5.GetResourceId(1552)
        Me.PatternLabel.Size = New System.Drawing.Size(44, 16)
        Me.PatternLabel.TabIndex = 3
        Me.PatternLabel.Text = Global.Charting.StringTable5.GetResourceId(55793)
        '
        'PatternButton
        '
        Me.PatternButton.ButtonTextColor = System.Drawing.SystemColors.ControlText
        Me.PatternButton.Location = New System.Drawing.Point(70, 21)
        Me.PatternButton.Margin = New System.Windows.Forms.Padding(5)
        Me.PatternButton.Name = Global.Charting.StringTable5.GetResourceId(71375)
        Me.PatternButton.popupHelper = Nothing
        Me.PatternButton.Size = New System.Drawing.Size(145, 36)
        Me.PatternButton.TabIndex = 2
        Me.PatternButton.UseVisualStyleBackColor = True
        '
        'RadioButton13
        '
        Me.RadioButton13.AutoSize = True
        Me.RadioButton13.Location = New System.Drawing.Point(8, 30)
        Me.RadioButton13.Margin = New System.Windows.Forms.Padding(5)
        Me.RadioButton13.Name = "Radio10"
        Me.RadioButton13.Size = New System.Drawing.Size(69, 20)
        Me.RadioButton13.TabIndex = 1
        Me.RadioButton13.TabStop = True
        Me.RadioButton13.Text = "Default"
        Me.RadioButton13.UseVisualStyleBackColor = True
        '
        'RadioButton14
        '
        Me.RadioButton14.AutoSize = True
        Me.RadioButton14.Location = New System.Drawing.Point(8, 59)
        Me.RadioButton14.Margin = New System.Windows.Forms.Padding(5)
        Me.RadioButton14.Name = "Radio11"
        Me.RadioButton14.Size = New System.Drawing.Size(77, 20)
        Me.RadioButton14.TabIndex = 2
        Me.RadioButton14.TabStop = True
        Me.RadioButton14.Text = "CustomB"
        Me.RadioButton14.UseVisualStyleBackColor = True
        '
        'PanelNC6
        '
        Me.PanelNC6.Controls.Add(Me.SecondHeadingUnderline)
        Me.PanelNC6.Controls.Add(Me.SpinBox2)
        Me.PanelNC6.Controls.Add(Me.RadioButton11)
        Me.PanelNC6.Controls.Add(Me.RadioButton12)
        Me.PanelNC6.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelNC6.Location = New System.Drawing.Point(10, 200)
        Me.PanelNC6.Name = "PanelNC14"
        Me.PanelNC6.Size = New System.Drawing.Size(320, 100)
        Me.PanelNC6.TabIndex = 2
        '
        'SecondHeadingUnderline
        '
        Me.SecondHeadingUnderline.Dock = System.Windows.Forms.DockStyle.Top
        Me.SecondHeadingUnderline.LabelText = "Line Pattern"
        Me.SecondHeadingUnderline.Location = New System.Drawing.Point(0, 0)
        Me.SecondHeadingUnderline.Name = "HeadingUnderline12"
        Me.SecondHeadingUnderline.Size = New System.Drawing.Size(320, 21)
        Me.SecondHeadingUnderline.TabIndex = 557
        '
        'SpinBox2
        '
        Me.SpinBox2.Location = New System.Drawing.Point(95, 56)
        Me.SpinBox2.Margin = New System.Windows.Forms.Padding(5)
        Me.SpinBox2.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.SpinBox2.Name = Global.Charting.StringTable5.GetResourceId(5708)
        Me.SpinBox2.Size = New System.Drawing.Size(53, 24)
        Me.SpinBox2.TabIndex = 3
        Me.SpinBox2.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'RadioButton11
        '
        Me.RadioButton11.AutoSize = True
        Me.RadioButton11.Location = New System.Drawing.Point(8, 30)
        Me.RadioButton11.Margin = New System.Windows.Forms.Padding(5)
        Me.RadioButton11.Name = "Radio48"
        Me.RadioButton11.Size = New System.Drawing.Size(69, 20)
        Me.RadioButton11.TabIndex = 1
        Me.RadioButton11.TabStop = True
        Me.RadioButton11.Text = "Default"
        Me.RadioButton11.UseVisualStyleBackColor = True
        '
        'RadioButton12
        '
        Me.RadioButton12.AutoSize = True
        Me.RadioButton12.Location = New System.Drawing.Point(8, 56)
        Me.RadioButton12.Margin = New System.Windows.Forms.Padding(5)
        Me.RadioButton12.Name = "Radio52"
        Me.RadioButton12.Size = New System.Drawing.Size(77, 20)
        Me.RadioButton12.TabIndex = 2
        Me.RadioButton12.TabStop = True
        Me.RadioButton12.Text = "CustomB"
        Me.RadioButton12.UseVisualStyleBackColor = True
        '
        'PanelNC5
        '
        Me.PanelNC5.Controls.Add(Me.ThirdHeadingUnderline)
        Me.PanelNC5.Controls.Add(Me.RadioButton8)
        Me.PanelNC5.Controls.Add(Me.RadioButton9)
        Me.PanelNC5.Controls.Add(Me.RadioButton10)
        Me.PanelNC5.Controls.Add(Me.SplitButton3)
        Me.PanelNC5.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelNC5.Location = New System.Drawing.Point(10, 70)
        Me.PanelNC5.Name = Global.Charting.StringTable5.GetResourceId(9048)
        Me.PanelNC5.Size = New System.Drawing.Size(320, 130)
        Me.PanelNC5.TabIndex = 1
        '
        'ThirdHeadingUnderline
        '
        Me.ThirdHeadingUnderline.Dock = System.Windows.Forms.DockStyle.Top
        Me.ThirdHeadingUnderline.LabelText = "Line Tool"
        Me.ThirdHeadingUnderline.Location = New System.Drawing.Point(0, 0)
        Me.ThirdHeadingUnderline.Name = Global.Charting.StringTable5.GetResourceId(5780)
        Me.ThirdHeadingUnderline.Size = New System.Drawing.Size(320, 21)
        Me.ThirdHeadingUnderline.TabIndex = 557
        '
        'RadioButton8
        '
        Me.RadioButton8.AutoSize = True
        Me.RadioButton8.Location = New System.Drawing.Point(8, 30)
        Me.RadioButton8.Margin = New System.Windows.Forms.Padding(5)
        Me.RadioButton8.Name = Global.Charting.StringTable5.GetResourceId(71957)
        Me.RadioButton8.Size = New System.Drawing.Size(140, 20)
        Me.RadioButton8.TabIndex = 1
        Me.RadioButton8.TabStop = True
        Me.RadioButton8.Text = Global.Charting.StringTable5.GetResourceId(71992)
        Me.RadioButton8.UseVisualStyleBackColor = True
        '
        'RadioButton9
        '
        Me.RadioButton9.AutoSize = True
        Me.RadioButton9.Location = New System.Drawing.Point(8, 56)
        Me.RadioButton9.Margin = New System.Windows.Forms.Padding(5)
        Me.RadioButton9.Name = Global.Charting.StringTable5.GetResourceId(72031)
        Me.RadioButton9.Size = New System.Drawing.Size(69, 20)
        Me.RadioButton9.TabIndex = 2
        Me.RadioButton9.TabStop = True
        Me.RadioButton9.Text = "Default"
        Me.RadioButton9.UseVisualStyleBackColor = True
        '
        'RadioButton10
        '
        Me.RadioButton10.AutoSize = True
        Me.RadioButton10.Location = New System.Drawing.Point(8, 82)
        Me.RadioButton10.Margin = New System.Windows.Forms.Padding(5)
        Me.RadioButton10.Name = "Radio51"
        Me.RadioButton10.Size = New System.Drawing.Size(77, 20)
        Me.RadioButton10.TabIndex = 3
        Me.RadioButton10.TabStop = True
        Me.RadioButton10.Text = "CustomB"
        Me.RadioButton10.UseVisualStyleBackColor = True
        '
        'SplitButton3
        '
        Me.SplitButton3.ButtonCount = 60
        Me.SplitButton3.ButtonHeight = 0
        Me.SplitButton3.ButtonTextColor = System.Drawing.Color.DarkBlue
        Me.SplitButton3.ButtonWidth = 0
        Me.SplitButton3.ColumnCount = 10
        Me.SplitButton3.CustomButtonShow = True
        Me.SplitButton3.CustomButtonText = "More Patterns..."
        Me.SplitButton3.Font = New System.Drawing.Font("Calibri", 8.0!)
        Me.SplitButton3.LabelBackgroundColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.SplitButton3.LabelForeColor = System.Drawing.Color.DarkBlue
        Me.SplitButton3.LabelLayoutString = "LineStyle"
        Me.SplitButton3.LabelTextString = "Line Styles 1.00pt"
        Me.SplitButton3.Location = New System.Drawing.Point(95, 74)
        Me.SplitButton3.Margin = New System.Windows.Forms.Padding(5)
        Me.SplitButton3.Name = "butSplitPattern"
        Me.SplitButton3.Padding = New System.Windows.Forms.Padding(4)
        Me.SplitButton3.popupHelper = Nothing
        Me.SplitButton3.SeparatorColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.SplitButton3.Size = New System.Drawing.Size(56, 36)
        Me.SplitButton3.TabIndex = 4
        Me.SplitButton3.UseVisualStyleBackColor = True
        '
        'FifthPanel
        '
        Me.FifthPanel.Controls.Add(Me.EleventhLabel)
        Me.FifthPanel.Controls.Add(Me.DropDownButton)
        Me.FifthPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.FifthPanel.Location = New System.Drawing.Point(10, 10)
        Me.FifthPanel.Name = "PanelNC18"
        Me.FifthPanel.Size = New System.Drawing.Size(320, 60)
        Me.FifthPanel.TabIndex = 0
        '
        'EleventhLabel
        '
        Me.EleventhLabel.AutoSize = True
        Me.EleventhLabel.Location = New System.Drawing.Point(-3, 11)
        Me.EleventhLabel.Margin = New System.Windows.Forms.Padding(5)
        Me.EleventhLabel.Name = "LabelNC41"
        Me.EleventhLabel.Size = New System.Drawing.Size(77, 16)
        Me.EleventhLabel.TabIndex = 31
        Me.EleventhLabel.Text = "Line Color"
        '
        'DropDownButton
        '
        Me.DropDownButton.ButtonCount = 36
        Me.DropDownButton.ButtonHeight = 30
        Me.DropDownButton.ButtonTextColor = System.Drawing.SystemColors.ControlText
        Me.DropDownButton.ButtonWidth = 30
        Me.DropDownButton.ColumnCount = 9
        Me.DropDownButton.Image = Global.Charting.ImageResources.Quick_Lines
        Me.DropDownButton.Location = New System.Drawing.Point(84, 1)
        Me.DropDownButton.Margin = New System.Windows.Forms.Padding(5)
        Me.DropDownButton.Name = "butLineColor"
        Me.DropDownButton.popupHelper = Nothing
        Me.DropDownButton.Size = New System.Drawing.Size(56, 36)
        Me.DropDownButton.TabIndex = 1
        Me.HelpToolTip.SetToolTip(Me.DropDownButton, "Set outline color and style of shape or object")
        Me.DropDownButton.UseVisualStyleBackColor = True
        '
        'PanelNC8
        '
        Me.PanelNC8.Controls.Add(Me.Label)
        Me.PanelNC8.Controls.Add(Me.Label2)
        Me.PanelNC8.Controls.Add(Me.PanelBlueBorder2)
        Me.PanelNC8.Controls.Add(Me.PanelBlueBorder3)
        Me.PanelNC8.Dock = System.Windows.Forms.DockStyle.Right
        Me.PanelNC8.Location = New System.Drawing.Point(347, 5)
        Me.PanelNC8.Name = "PanelNC11"
        Me.PanelNC8.Size = New System.Drawing.Size(177, 611)
        Me.PanelNC8.TabIndex = 340
        '
        'Label
        '
        Me.Label.Location = New System.Drawing.Point(5, 381)
        Me.Label.Margin = New System.Windows.Forms.Padding(5)
        Me.Label.Name = "LabelNC1"
        Me.Label.Size = New System.Drawing.Size(166, 19)
        Me.Label.TabIndex = 643
        Me.Label.Text = "Rotated Preview"
        Me.Label.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(5, 0)
        Me.Label2.Margin = New System.Windows.Forms.Padding(5)
        Me.Label2.Name = "LabelNC2"
        Me.Label2.Size = New System.Drawing.Size(166, 19)
        Me.Label2.TabIndex = 642
        Me.Label2.Text = "Displayed Preview"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PanelBlueBorder2
        '
        Me.PanelBlueBorder2.Controls.Add(Me.PictureBox)
        Me.PanelBlueBorder2.Dock = System.Windows.Forms.DockStyle.None
        Me.PanelBlueBorder2.Location = New System.Drawing.Point(5, 202)
        Me.PanelBlueBorder2.Name = "PanelBlueBorder1"
        Me.PanelBlueBorder2.Padding = New System.Windows.Forms.Padding(1)
        Me.PanelBlueBorder2.Size = New System.Drawing.Size(167, 176)
        Me.PanelBlueBorder2.TabIndex = 641
        '
        'PictureBox
        '
        Me.PictureBox.BackColor = System.Drawing.Color.White
        Me.PictureBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox.Location = New System.Drawing.Point(1, 1)
        Me.PictureBox.Name = "PictureBoxNC1"
        Me.PictureBox.Padding = New System.Windows.Forms.Padding(1)
        Me.PictureBox.Size = New System.Drawing.Size(165, 174)
        Me.PictureBox.TabIndex = 0
        Me.PictureBox.TabStop = False
        '
        'PanelBlueBorder3
        '
        Me.PanelBlueBorder3.Controls.Add(Me.PictureBox2)
        Me.PanelBlueBorder3.Dock = System.Windows.Forms.DockStyle.None
        Me.PanelBlueBorder3.Location = New System.Drawing.Point(5, 22)
        Me.PanelBlueBorder3.Name = "PanelBlueBorder2"
        Me.PanelBlueBorder3.Padding = New System.Windows.Forms.Padding(1)
        Me.PanelBlueBorder3.Size = New System.Drawing.Size(167, 176)
        Me.PanelBlueBorder3.TabIndex = 640
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.White
        Me.PictureBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox2.Location = New System.Drawing.Point(1, 1)
        Me.PictureBox2.Name = "PictureBoxNC2"
        Me.PictureBox2.Padding = New System.Windows.Forms.Padding(1)
        Me.PictureBox2.Size = New System.Drawing.Size(165, 174)
        Me.PictureBox2.TabIndex = 0
        Me.PictureBox2.TabStop = False
        '
        'Panel
        '
        Me.Panel.Controls.Add(Me.Button)
        Me.Panel.Controls.Add(Me.Button3)
        Me.Panel.Controls.Add(Me.Button2)
        Me.Panel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel.Location = New System.Drawing.Point(5, 616)
        Me.Panel.Name = "Panel1"
        Me.Panel.Size = New System.Drawing.Size(519, 45)
        Me.Panel.TabIndex = 2
        '
        'Button
        '
        Me.Button.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button.Location = New System.Drawing.Point(415, 5)
        Me.Button.Margin = New System.Windows.Forms.Padding(5)
        Me.Button.Name = "ButNo"
        Me.Button.Size = New System.Drawing.Size(100, 35)
        Me.Button.TabIndex = 4
        Me.Button.Text = "Cancel"
        Me.Button.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(0, 5)
        Me.Button3.Margin = New System.Windows.Forms.Padding(5)
        Me.Button3.Name = "ButCustom"
        Me.Button3.Size = New System.Drawing.Size(160, 35)
        Me.Button3.TabIndex = 2
        Me.Button3.Text = "Save Custom"
        Me.HelpToolTip.SetToolTip(Me.Button3, "Set selected options as custom shape")
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Button2.Location = New System.Drawing.Point(310, 5)
        Me.Button2.Margin = New System.Windows.Forms.Padding(5)
        Me.Button2.Name = "ButDefault"
        Me.Button2.Size = New System.Drawing.Size(100, 35)
        Me.Button2.TabIndex = 3
        Me.Button2.Text = "Apply"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'PanelNC
        '
        Me.PanelNC.Controls.Add(Me.PanelNC2)
        Me.PanelNC.Controls.Add(Me.PanelNC3)
        Me.PanelNC.Controls.Add(Me.PanelNC4)
        Me.PanelNC.Location = New System.Drawing.Point(46, 28)
        Me.PanelNC.Name = "PanelNC27"
        Me.PanelNC.Size = New System.Drawing.Size(229, 278)
        Me.PanelNC.TabIndex = 0
        '
        'PanelNC2
        '
        Me.PanelNC2.Controls.Add(Me.SplitButton)
        Me.PanelNC2.Controls.Add(Me.HeadingLine)
        Me.PanelNC2.Controls.Add(Me.RadioButton)
        Me.PanelNC2.Controls.Add(Me.RadioButton2)
        Me.PanelNC2.Location = New System.Drawing.Point(4, 223)
        Me.PanelNC2.Name = "PanelNC24"
        Me.PanelNC2.Size = New System.Drawing.Size(313, 95)
        Me.PanelNC2.TabIndex = 2
        '
        'SplitButton
        '
        Me.SplitButton.ButtonCount = 36
        Me.SplitButton.ButtonHeight = 30
        Me.SplitButton.ButtonTextColor = System.Drawing.SystemColors.ControlText
        Me.SplitButton.ButtonWidth = 30
        Me.SplitButton.ColumnCount = 9
        Me.SplitButton.CustomButtonShow = True
        Me.SplitButton.CustomButtonText = "Custom"
        Me.SplitButton.Font = New System.Drawing.Font("Calibri", 8.0!)
        Me.SplitButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.SplitButton.Location = New System.Drawing.Point(27, 48)
        Me.SplitButton.Margin = New System.Windows.Forms.Padding(5)
        Me.SplitButton.Name = "butPolygon"
        Me.SplitButton.Padding = New System.Windows.Forms.Padding(4)
        Me.SplitButton.popupHelper = Nothing
        Me.SplitButton.Size = New System.Drawing.Size(50, 35)
        Me.SplitButton.TabIndex = 532
        Me.SplitButton.UseVisualStyleBackColor = True
        '
        'HeadingLine
        '
        Me.HeadingLine.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeadingLine.LabelText = "Thickness"
        Me.HeadingLine.Location = New System.Drawing.Point(0, 0)
        Me.HeadingLine.Name = "HeadingLine1"
        Me.HeadingLine.Size = New System.Drawing.Size(313, 16)
        Me.HeadingLine.TabIndex = 531
        '
        'RadioButton
        '
        Me.RadioButton.AutoSize = True
        Me.RadioButton.Location = New System.Drawing.Point(119, 22)
        Me.RadioButton.Margin = New System.Windows.Forms.Padding(5)
        Me.RadioButton.Name = "Radio20"
        Me.RadioButton.Size = New System.Drawing.Size(163, 20)
        Me.RadioButton.TabIndex = 530
        Me.RadioButton.TabStop = True
        Me.RadioButton.Text = "Similar to the Default"
        Me.RadioButton.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(3, 22)
        Me.RadioButton2.Margin = New System.Windows.Forms.Padding(5)
        Me.RadioButton2.Name = "Radio21"
        Me.RadioButton2.Size = New System.Drawing.Size(102, 20)
        Me.RadioButton2.TabIndex = 529
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "Circular Arc"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'PanelNC3
        '
        Me.PanelNC3.Controls.Add(Me.SpinBox)
        Me.PanelNC3.Controls.Add(Me.HeadingLine2)
        Me.PanelNC3.Controls.Add(Me.RadioButton3)
        Me.PanelNC3.Controls.Add(Me.RadioButton4)
        Me.PanelNC3.Location = New System.Drawing.Point(4, 114)
        Me.PanelNC3.Name = "PanelNC25"
        Me.PanelNC3.Size = New System.Drawing.Size(313, 95)
        Me.PanelNC3.TabIndex = 1
        '
        'SpinBox
        '
        Me.SpinBox.Location = New System.Drawing.Point(27, 54)
        Me.SpinBox.Margin = New System.Windows.Forms.Padding(5)
        Me.SpinBox.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.SpinBox.Name = "SpinPolygonSides"
        Me.SpinBox.Size = New System.Drawing.Size(67, 24)
        Me.SpinBox.TabIndex = 532
        Me.SpinBox.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'HeadingLine2
        '
        Me.HeadingLine2.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeadingLine2.LabelText = "Line Pattern"
        Me.HeadingLine2.Location = New System.Drawing.Point(0, 0)
        Me.HeadingLine2.Name = "HeadingLine2"
        Me.HeadingLine2.Size = New System.Drawing.Size(313, 16)
        Me.HeadingLine2.TabIndex = 531
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Location = New System.Drawing.Point(119, 22)
        Me.RadioButton3.Margin = New System.Windows.Forms.Padding(5)
        Me.RadioButton3.Name = "Radio22"
        Me.RadioButton3.Size = New System.Drawing.Size(163, 20)
        Me.RadioButton3.TabIndex = 530
        Me.RadioButton3.TabStop = True
        Me.RadioButton3.Text = "Similar to the Default"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'RadioButton4
        '
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Location = New System.Drawing.Point(3, 22)
        Me.RadioButton4.Margin = New System.Windows.Forms.Padding(5)
        Me.RadioButton4.Name = "Radio23"
        Me.RadioButton4.Size = New System.Drawing.Size(102, 20)
        Me.RadioButton4.TabIndex = 529
        Me.RadioButton4.TabStop = True
        Me.RadioButton4.Text = "Circular Arc"
        Me.RadioButton4.UseVisualStyleBackColor = True
        '
        'PanelNC4
        '
        Me.PanelNC4.Controls.Add(Me.HeadingLine3)
        Me.PanelNC4.Controls.Add(Me.RadioButton5)
        Me.PanelNC4.Controls.Add(Me.RadioButton6)
        Me.PanelNC4.Controls.Add(Me.RadioButton7)
        Me.PanelNC4.Controls.Add(Me.SplitButton2)
        Me.PanelNC4.Location = New System.Drawing.Point(3, 3)
        Me.PanelNC4.Name = "PanelNC26"
        Me.PanelNC4.Size = New System.Drawing.Size(314, 105)
        Me.PanelNC4.TabIndex = 0
        '
        'HeadingLine3
        '
        Me.HeadingLine3.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeadingLine3.LabelText = "Line Tool"
        Me.HeadingLine3.Location = New System.Drawing.Point(0, 0)
        Me.HeadingLine3.Name = "HeadingLine3"
        Me.HeadingLine3.Size = New System.Drawing.Size(314, 16)
        Me.HeadingLine3.TabIndex = 532
        '
        'RadioButton5
        '
        Me.RadioButton5.AutoSize = True
        Me.RadioButton5.Location = New System.Drawing.Point(119, 48)
        Me.RadioButton5.Margin = New System.Windows.Forms.Padding(5)
        Me.RadioButton5.Name = "Radio24"
        Me.RadioButton5.Size = New System.Drawing.Size(155, 20)
        Me.RadioButton5.TabIndex = 531
        Me.RadioButton5.TabStop = True
        Me.RadioButton5.Text = "Customized Line Tools"
        Me.RadioButton5.UseVisualStyleBackColor = True
        '
        'RadioButton6
        '
        Me.RadioButton6.AutoSize = True
        Me.RadioButton6.Location = New System.Drawing.Point(119, 22)
        Me.RadioButton6.Margin = New System.Windows.Forms.Padding(5)
        Me.RadioButton6.Name = "Radio25"
        Me.RadioButton6.Size = New System.Drawing.Size(163, 20)
        Me.RadioButton6.TabIndex = 530
        Me.RadioButton6.TabStop = True
        Me.RadioButton6.Text = "Similar to the Default"
        Me.RadioButton6.UseVisualStyleBackColor = True
        '
        'RadioButton7
        '
        Me.RadioButton7.AutoSize = True
        Me.RadioButton7.Location = New System.Drawing.Point(3, 22)
        Me.RadioButton7.Margin = New System.Windows.Forms.Padding(5)
        Me.RadioButton7.Name = "Radio26"
        Me.RadioButton7.Size = New System.Drawing.Size(102, 20)
        Me.RadioButton7.TabIndex = 529
        Me.RadioButton7.TabStop = True
        Me.RadioButton7.Text = "Circular Arc"
        Me.RadioButton7.UseVisualStyleBackColor = True
        '
        'SplitButton2
        '
        Me.SplitButton2.ButtonCount = 60
        Me.SplitButton2.ButtonHeight = 0
        Me.SplitButton2.ButtonTextColor = System.Drawing.Color.DarkBlue
        Me.SplitButton2.ButtonWidth = 0
        Me.SplitButton2.ColumnCount = 10
        Me.SplitButton2.CustomButtonShow = True
        Me.SplitButton2.CustomButtonText = "More Patterns..."
        Me.SplitButton2.Font = New System.Drawing.Font("Calibri", 8.0!)
        Me.SplitButton2.LabelBackgroundColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.SplitButton2.LabelForeColor = System.Drawing.Color.DarkBlue
        Me.SplitButton2.LabelLayoutString = "LineStyle"
        Me.SplitButton2.LabelTextString = "Line Styles 1.00pt"
        Me.SplitButton2.Location = New System.Drawing.Point(28, 51)
        Me.SplitButton2.Margin = New System.Windows.Forms.Padding(5)
        Me.SplitButton2.Name = "butSplitLineTool"
        Me.SplitButton2.popupHelper = Nothing
        Me.SplitButton2.SeparatorColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.SplitButton2.Size = New System.Drawing.Size(50, 35)
        Me.SplitButton2.TabIndex = 528
        Me.SplitButton2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.SplitButton2.UseVisualStyleBackColor = True
        '
        'LineDetailFrm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(524, 661)
        Me.Controls.Add(Me.PanelFormBack)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LineDetailFrm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Lines"
        Me.PanelFormBack.ResumeLayout(False)
        Me.PanelBlueBorder.ResumeLayout(False)
        Me.FourthPanel.ResumeLayout(False)
        Me.PanelNC10.ResumeLayout(False)
        Me.PanelNC10.PerformLayout()
        CType(Me.TransparencySpin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelNC7.ResumeLayout(False)
        Me.PanelNC7.PerformLayout()
        Me.PanelNC9.ResumeLayout(False)
        Me.PanelNC9.PerformLayout()
        Me.PanelNC6.ResumeLayout(False)
        Me.PanelNC6.PerformLayout()
        CType(Me.SpinBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelNC5.ResumeLayout(False)
        Me.PanelNC5.PerformLayout()
        Me.FifthPanel.ResumeLayout(False)
        Me.FifthPanel.PerformLayout()
        Me.PanelNC8.ResumeLayout(False)
        Me.PanelBlueBorder2.ResumeLayout(False)
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelBlueBorder3.ResumeLayout(False)
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel.ResumeLayout(False)
        Me.PanelNC.ResumeLayout(False)
        Me.PanelNC2.ResumeLayout(False)
        Me.PanelNC2.PerformLayout()
        Me.PanelNC3.ResumeLayout(False)
        Me.PanelNC3.PerformLayout()
        CType(Me.SpinBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelNC4.ResumeLayout(False)
        Me.PanelNC4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
