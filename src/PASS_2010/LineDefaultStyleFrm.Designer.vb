Imports Controls

Namespace PASS_2010
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LineDefaultStyleFrm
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
        Me.components = New System.ComponentModel.Container()
        Me.CancelButton = New Global.Controls.ButtonNC()
        Me.OkButton = New Global.Controls.ButtonNC()
        Me.Tips = New System.Windows.Forms.ToolTip(Me.components)
        Me.SaveButton = New Global.Controls.ButtonNC()
        Me.PresetsButton = New Global.Controls.DropDownButton()
        Me.OuterPanel = New Global.Controls.PanelFormBack()
        Me.FramePanel = New Global.Controls.PanelBlueBorder()
        Me.BackgroundPanel = New Global.Controls.PanelNC()
        Me.ExtensionsSection = New Global.Controls.PanelHeadingUnderlineTop()
        Me.AddStartLabel = New Global.Controls.LabelNC()
        Me.AddEndSpin = New Global.Controls.SpinBoxNC()
        Me.TransparencyLabel = New Global.Controls.LabelNC()
        Me.AddStartSpin = New Global.Controls.SpinBoxNC()
        Me.EndCapsSection = New Global.Controls.PanelHeadingUnderlineTop()
        Me.ArrowsPanel = New Global.Controls.PanelNC()
        Me.ShapeLabel = New Global.Controls.LabelNC()
        Me.StartCapsButton = New Global.Controls.DropDownButton()
        Me.EndCapsButton = New Global.Controls.DropDownButton()
        Me.WidthCaption = New Global.Controls.LabelNC()
        Me.LineSection = New Global.Controls.PanelHeadingUnderlineTop()
        Me.FillCaption = New Global.Controls.LabelNC()
        Me.ArrowCaption = New Global.Controls.LabelNC()
        Me.StyleCaption = New Global.Controls.LabelNC()
        Me.FillButton = New Global.Controls.SplitButton()
        Me.PatternButton = New Global.Controls.DropDownButton()
        Me.TransparencySpin = New Global.Controls.SpinBoxNC()
        Me.WidthSpin = New Global.Controls.SpinBoxNC()
        Me.ExtensionLabel = New Global.Controls.LabelNC()
        Me.PresetsPanel = New Global.Controls.PanelNC()
        Me.PresetsLabel = New Global.Controls.LabelNC()
        Me.SidePanel = New Global.Controls.PanelNC()
        Me.SideNoteLabel = New Global.Controls.LabelNC()
        Me.InfoLabel = New Global.Controls.LabelNC()
        Me.PreviewFrame = New Global.Controls.PanelBlueBorder()
        Me.CurrentPictureBox = New Global.Controls.PictureBoxNC()
        Me.NewPreviewFrame = New Global.Controls.PanelBlueBorder()
        Me.NewPictureBox = New Global.Controls.PictureBoxNC()
        Me.FooterPanel = New Global.Controls.PanelFormBack()
        Me.OuterPanel.SuspendLayout()
        Me.FramePanel.SuspendLayout()
        Me.BackgroundPanel.SuspendLayout()
        Me.ExtensionsSection.SuspendLayout()
        CType(Me.AddEndSpin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AddStartSpin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.EndCapsSection.SuspendLayout()
        Me.ArrowsPanel.SuspendLayout()
        Me.LineSection.SuspendLayout()
        CType(Me.TransparencySpin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WidthSpin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PresetsPanel.SuspendLayout()
        Me.SidePanel.SuspendLayout()
        Me.PreviewFrame.SuspendLayout()
        CType(Me.CurrentPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NewPreviewFrame.SuspendLayout()
        CType(Me.NewPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FooterPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton.Location = New System.Drawing.Point(411, 5)
        Me.CancelButton.Margin = New System.Windows.Forms.Padding(5)
        Me.CancelButton.Name = "Btn_Cancel"
        Me.CancelButton.Size = New System.Drawing.Size(100, 35)
        Me.CancelButton.TabIndex = 4
        Me.CancelButton.Text = "Cancel"
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'OkButton
        '
        Me.OkButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OkButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OkButton.Location = New System.Drawing.Point(306, 5)
        Me.OkButton.Margin = New System.Windows.Forms.Padding(5)
        Me.OkButton.Name = "Btn_OK"
        Me.OkButton.Size = New System.Drawing.Size(100, 35)
        Me.OkButton.TabIndex = 3
        Me.OkButton.Text = "OK"
        Me.OkButton.UseVisualStyleBackColor = True
        '
        'SaveButton
        '
        Me.SaveButton.Location = New System.Drawing.Point(0, 5)
        Me.SaveButton.Margin = New System.Windows.Forms.Padding(5)
        Me.SaveButton.Name = "Btn_Save"
        Me.SaveButton.Size = New System.Drawing.Size(160, 35)
        Me.SaveButton.TabIndex = 2
        Me.SaveButton.Text = "Save this style ..."
        Me.Tips.SetToolTip(Me.SaveButton, "Save the current BSAP selection as a custom style.")
        Me.SaveButton.UseVisualStyleBackColor = True
        '
        'PresetsButton
        '
        Me.PresetsButton.BackColor = System.Drawing.Color.Transparent
        Me.PresetsButton.ButtonCount = 36
        Me.PresetsButton.ButtonHeight = 30
        Me.PresetsButton.ButtonTextColor = System.Drawing.SystemColors.ControlText
        Me.PresetsButton.ButtonWidth = 30
        Me.PresetsButton.ColumnCount = 9
        Me.PresetsButton.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PresetsButton.FlatAppearance.BorderSize = 0
        Me.PresetsButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.PresetsButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.PresetsButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.PresetsButton.Image = Global.Charting.ImageResources.Quick_Lines
        Me.PresetsButton.Location = New System.Drawing.Point(84, 1)
        Me.PresetsButton.Margin = New System.Windows.Forms.Padding(5)
        Me.PresetsButton.Name = "Btn_Presets"
        Me.PresetsButton.popupHelper = Nothing
        Me.PresetsButton.Size = New System.Drawing.Size(56, 36)
        Me.PresetsButton.TabIndex = 1
        Me.Tips.SetToolTip(Me.PresetsButton, "See custom BSAP styles you have saved.")
        Me.PresetsButton.UseVisualStyleBackColor = True
        '
        'OuterPanel
        '
        Me.OuterPanel.Controls.Add(Me.FramePanel)
        Me.OuterPanel.Controls.Add(Me.SidePanel)
        Me.OuterPanel.Controls.Add(Me.FooterPanel)
        Me.OuterPanel.Location = New System.Drawing.Point(0, 0)
        Me.OuterPanel.Name = "PanelFormBack1"
        Me.OuterPanel.Padding = New System.Windows.Forms.Padding(5, 5, 0, 0)
        Me.OuterPanel.Size = New System.Drawing.Size(520, 590)
        Me.OuterPanel.TabIndex = 0
        '
        'FramePanel
        '
        Me.FramePanel.Controls.Add(Me.BackgroundPanel)
        Me.FramePanel.Location = New System.Drawing.Point(5, 5)
        Me.FramePanel.Name = "PanelBlueBorder1"
        Me.FramePanel.Padding = New System.Windows.Forms.Padding(1)
        Me.FramePanel.Size = New System.Drawing.Size(338, 540)
        Me.FramePanel.TabIndex = 0
        '
        'BackgroundPanel
        '
        Me.BackgroundPanel.BackColor = System.Drawing.Color.White
        Me.BackgroundPanel.Controls.Add(Me.ExtensionsSection)
        Me.BackgroundPanel.Controls.Add(Me.EndCapsSection)
        Me.BackgroundPanel.Controls.Add(Me.LineSection)
        Me.BackgroundPanel.Controls.Add(Me.PresetsPanel)
        Me.BackgroundPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BackgroundPanel.Location = New System.Drawing.Point(1, 1)
        Me.BackgroundPanel.Name = "Panel_Background"
        Me.BackgroundPanel.Padding = New System.Windows.Forms.Padding(10)
        Me.BackgroundPanel.Size = New System.Drawing.Size(336, 538)
        Me.BackgroundPanel.TabIndex = 1
        '
        'ExtensionsSection
        '
        Me.ExtensionsSection.Controls.Add(Me.AddStartLabel)
        Me.ExtensionsSection.Controls.Add(Me.AddEndSpin)
        Me.ExtensionsSection.Controls.Add(Me.TransparencyLabel)
        Me.ExtensionsSection.Controls.Add(Me.AddStartSpin)
        Me.ExtensionsSection.Dock = System.Windows.Forms.DockStyle.Top
        Me.ExtensionsSection.LabelText = "Extensions"
        Me.ExtensionsSection.Location = New System.Drawing.Point(10, 398)
        Me.ExtensionsSection.Name = "Panel_Extensions"
        Me.ExtensionsSection.Size = New System.Drawing.Size(316, 131)
        Me.ExtensionsSection.TabIndex = 13
        '
        'AddStartLabel
        '
        Me.AddStartLabel.AutoSize = True
        Me.AddStartLabel.Location = New System.Drawing.Point(7, 36)
        Me.AddStartLabel.Margin = New System.Windows.Forms.Padding(5)
        Me.AddStartLabel.Name = "LabelNC8"
        Me.AddStartLabel.Size = New System.Drawing.Size(195, 16)
        Me.AddStartLabel.TabIndex = 1
        Me.AddStartLabel.Text = "Add to start (in points):"
        '
        'AddEndSpin
        '
        Me.AddEndSpin.Location = New System.Drawing.Point(212, 68)
        Me.AddEndSpin.Margin = New System.Windows.Forms.Padding(5)
        Me.AddEndSpin.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.AddEndSpin.Name = "Spin_AddEnd"
        Me.AddEndSpin.Size = New System.Drawing.Size(50, 24)
        Me.AddEndSpin.TabIndex = 4
        Me.AddEndSpin.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'TransparencyLabel
        '
        Me.TransparencyLabel.AutoSize = True
        Me.TransparencyLabel.Location = New System.Drawing.Point(7, 70)
        Me.TransparencyLabel.Margin = New System.Windows.Forms.Padding(5)
        Me.TransparencyLabel.Name = "LabelNC10"
        Me.TransparencyLabel.Size = New System.Drawing.Size(161, 16)
        Me.TransparencyLabel.TabIndex = 3
        Me.TransparencyLabel.Text = "Add to end (in points):"
        '
        'AddStartSpin
        '
        Me.AddStartSpin.Location = New System.Drawing.Point(212, 34)
        Me.AddStartSpin.Margin = New System.Windows.Forms.Padding(5)
        Me.AddStartSpin.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.AddStartSpin.Name = "Spin_AddStart"
        Me.AddStartSpin.Size = New System.Drawing.Size(50, 24)
        Me.AddStartSpin.TabIndex = 2
        Me.AddStartSpin.Value = New Decimal(New Integer() {100, 0, 0, -2147483648})
        '
        'EndCapsSection
        '
        Me.EndCapsSection.Controls.Add(Me.ArrowsPanel)
        Me.EndCapsSection.Dock = System.Windows.Forms.DockStyle.Top
        Me.EndCapsSection.LabelText = "Addition to Symbols at End of Lines"
        Me.EndCapsSection.Location = New System.Drawing.Point(10, 255)
        Me.EndCapsSection.Name = "Panel_EndCaps"
        Me.EndCapsSection.Size = New System.Drawing.Size(316, 143)
        Me.EndCapsSection.TabIndex = 12
        '
        'ArrowsPanel
        '
        Me.ArrowsPanel.Controls.Add(Me.ShapeLabel)
        Me.ArrowsPanel.Controls.Add(Me.StartCapsButton)
        Me.ArrowsPanel.Controls.Add(Me.EndCapsButton)
        Me.ArrowsPanel.Controls.Add(Me.WidthCaption)
        Me.ArrowsPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ArrowsPanel.Location = New System.Drawing.Point(1, 19)
        Me.ArrowsPanel.Name = "Panel_Arrows"
        Me.ArrowsPanel.Size = New System.Drawing.Size(314, 123)
        Me.ArrowsPanel.TabIndex = 7
        '
        'ShapeLabel
        '
        Me.ShapeLabel.AutoSize = True
        Me.ShapeLabel.Location = New System.Drawing.Point(6, 75)
        Me.ShapeLabel.Margin = New System.Windows.Forms.Padding(5)
        Me.ShapeLabel.Name = "LabelNC7"
        Me.ShapeLabel.Size = New System.Drawing.Size(34, 16)
        Me.ShapeLabel.TabIndex = 3
        Me.ShapeLabel.Text = "End:"
        '
        'StartCapsButton
        '
        Me.StartCapsButton.ButtonTextColor = System.Drawing.SystemColors.ControlText
        Me.StartCapsButton.Location = New System.Drawing.Point(70, 14)
        Me.StartCapsButton.Margin = New System.Windows.Forms.Padding(5)
        Me.StartCapsButton.Name = "Btn_StartCaps"
        Me.StartCapsButton.popupHelper = Nothing
        Me.StartCapsButton.Size = New System.Drawing.Size(56, 36)
        Me.StartCapsButton.TabIndex = 2
        Me.StartCapsButton.UseVisualStyleBackColor = True
        '
        'EndCapsButton
        '
        Me.EndCapsButton.ButtonTextColor = System.Drawing.SystemColors.ControlText
        Me.EndCapsButton.Location = New System.Drawing.Point(70, 65)
        Me.EndCapsButton.Margin = New System.Windows.Forms.Padding(5)
        Me.EndCapsButton.Name = "Btn_EndCaps"
        Me.EndCapsButton.popupHelper = Nothing
        Me.EndCapsButton.Size = New System.Drawing.Size(56, 36)
        Me.EndCapsButton.TabIndex = 4
        Me.EndCapsButton.UseVisualStyleBackColor = True
        '
        'WidthCaption
        '
        Me.WidthCaption.AutoSize = True
        Me.WidthCaption.Location = New System.Drawing.Point(6, 24)
        Me.WidthCaption.Margin = New System.Windows.Forms.Padding(5)
        Me.WidthCaption.Name = "LabelNC3"
        Me.WidthCaption.Size = New System.Drawing.Size(44, 16)
        Me.WidthCaption.TabIndex = 1
        Me.WidthCaption.Text = "Start:"
        '
        'LineSection
        '
        Me.LineSection.Controls.Add(Me.FillCaption)
        Me.LineSection.Controls.Add(Me.ArrowCaption)
        Me.LineSection.Controls.Add(Me.StyleCaption)
        Me.LineSection.Controls.Add(Me.FillButton)
        Me.LineSection.Controls.Add(Me.PatternButton)
        Me.LineSection.Controls.Add(Me.TransparencySpin)
        Me.LineSection.Controls.Add(Me.WidthSpin)
        Me.LineSection.Controls.Add(Me.ExtensionLabel)
        Me.LineSection.Dock = System.Windows.Forms.DockStyle.Top
        Me.LineSection.LabelText = "Line"
        Me.LineSection.Location = New System.Drawing.Point(10, 70)
        Me.LineSection.Name = "Panel_Line"
        Me.LineSection.Size = New System.Drawing.Size(316, 185)
        Me.LineSection.TabIndex = 11
        '
        'FillCaption
        '
        Me.FillCaption.AutoSize = True
        Me.FillCaption.Location = New System.Drawing.Point(7, 43)
        Me.FillCaption.Margin = New System.Windows.Forms.Padding(5)
        Me.FillCaption.Name = "LabelNC6"
        Me.FillCaption.Size = New System.Drawing.Size(29, 16)
        Me.FillCaption.TabIndex = 1
        Me.FillCaption.Text = "Fill:"
        '
        'ArrowCaption
        '
        Me.ArrowCaption.AutoSize = True
        Me.ArrowCaption.Location = New System.Drawing.Point(7, 87)
        Me.ArrowCaption.Margin = New System.Windows.Forms.Padding(5)
        Me.ArrowCaption.Name = "LabelNC1"
        Me.ArrowCaption.Size = New System.Drawing.Size(46, 16)
        Me.ArrowCaption.TabIndex = 3
        Me.ArrowCaption.Text = "Width:"
        '
        'StyleCaption
        '
        Me.StyleCaption.AutoSize = True
        Me.StyleCaption.Location = New System.Drawing.Point(7, 137)
        Me.StyleCaption.Margin = New System.Windows.Forms.Padding(5)
        Me.StyleCaption.Name = "LabelNC2"
        Me.StyleCaption.Size = New System.Drawing.Size(54, 16)
        Me.StyleCaption.TabIndex = 5
        Me.StyleCaption.Text = "Pattern:"
        '
        'FillButton
        '
        Me.FillButton.ButtonCount = 36
        Me.FillButton.ButtonHeight = 30
        Me.FillButton.ButtonTextColor = System.Drawing.SystemColors.ControlText
        Me.FillButton.ButtonWidth = 30
        Me.FillButton.ColumnCount = 9
        Me.FillButton.CustomButtonShow = True
        Me.FillButton.CustomButtonText = "More..."
        Me.FillButton.Location = New System.Drawing.Point(71, 33)
        Me.FillButton.Margin = New System.Windows.Forms.Padding(5)
        Me.FillButton.Name = "Btn_Fill"
        Me.FillButton.Padding = New System.Windows.Forms.Padding(4)
        Me.FillButton.popupHelper = Nothing
        Me.FillButton.Size = New System.Drawing.Size(56, 36)
        Me.FillButton.TabIndex = 0
        Me.FillButton.UseVisualStyleBackColor = True
        '
        'PatternButton
        '
        Me.PatternButton.ButtonTextColor = System.Drawing.SystemColors.ControlText
        Me.PatternButton.Location = New System.Drawing.Point(71, 127)
        Me.PatternButton.Margin = New System.Windows.Forms.Padding(5)
        Me.PatternButton.Name = "Btn_Pattern"
        Me.PatternButton.popupHelper = Nothing
        Me.PatternButton.Size = New System.Drawing.Size(145, 36)
        Me.PatternButton.TabIndex = 3
        Me.PatternButton.UseVisualStyleBackColor = True
        '
        'TransparencySpin
        '
        Me.TransparencySpin.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.TransparencySpin.Location = New System.Drawing.Point(253, 41)
        Me.TransparencySpin.Margin = New System.Windows.Forms.Padding(5)
        Me.TransparencySpin.Name = "Spin_Transparency"
        Me.TransparencySpin.Size = New System.Drawing.Size(53, 24)
        Me.TransparencySpin.TabIndex = 1
        '
        'WidthSpin
        '
        Me.WidthSpin.Location = New System.Drawing.Point(72, 85)
        Me.WidthSpin.Margin = New System.Windows.Forms.Padding(5)
        Me.WidthSpin.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.WidthSpin.Name = "Spin_Width"
        Me.WidthSpin.Size = New System.Drawing.Size(55, 24)
        Me.WidthSpin.TabIndex = 2
        Me.WidthSpin.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'ExtensionLabel
        '
        Me.ExtensionLabel.AutoSize = True
        Me.ExtensionLabel.Location = New System.Drawing.Point(152, 43)
        Me.ExtensionLabel.Margin = New System.Windows.Forms.Padding(5)
        Me.ExtensionLabel.Name = "LabelNC9"
        Me.ExtensionLabel.Size = New System.Drawing.Size(91, 16)
        Me.ExtensionLabel.TabIndex = 8
        Me.ExtensionLabel.Text = "Transparency (%):"
        '
        'PresetsPanel
        '
        Me.PresetsPanel.Controls.Add(Me.PresetsLabel)
        Me.PresetsPanel.Controls.Add(Me.PresetsButton)
        Me.PresetsPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.PresetsPanel.Location = New System.Drawing.Point(10, 10)
        Me.PresetsPanel.Name = "PanelNC7"
        Me.PresetsPanel.Size = New System.Drawing.Size(316, 60)
        Me.PresetsPanel.TabIndex = 0
        '
        'PresetsLabel
        '
        Me.PresetsLabel.AutoSize = True
        Me.PresetsLabel.Location = New System.Drawing.Point(-3, 11)
        Me.PresetsLabel.Margin = New System.Windows.Forms.Padding(5)
        Me.PresetsLabel.Name = "LabelNC11"
        Me.PresetsLabel.Size = New System.Drawing.Size(77, 16)
        Me.PresetsLabel.TabIndex = 31
        Me.PresetsLabel.Text = "Conjunction:"
        '
        'SidePanel
        '
        Me.SidePanel.Controls.Add(Me.SideNoteLabel)
        Me.SidePanel.Controls.Add(Me.InfoLabel)
        Me.SidePanel.Controls.Add(Me.PreviewFrame)
        Me.SidePanel.Controls.Add(Me.NewPreviewFrame)
        Me.SidePanel.Dock = System.Windows.Forms.DockStyle.Right
        Me.SidePanel.Location = New System.Drawing.Point(343, 5)
        Me.SidePanel.Name = "PanelNC1"
        Me.SidePanel.Size = New System.Drawing.Size(177, 540)
        Me.SidePanel.TabIndex = 3
        '
        'SideNoteLabel
        '
        Me.SideNoteLabel.Location = New System.Drawing.Point(5, 381)
        Me.SideNoteLabel.Margin = New System.Windows.Forms.Padding(5)
        Me.SideNoteLabel.Name = "LabelNC5"
        Me.SideNoteLabel.Size = New System.Drawing.Size(166, 19)
        Me.SideNoteLabel.TabIndex = 549
        Me.SideNoteLabel.Text = "Current:"
        Me.SideNoteLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'InfoLabel
        '
        Me.InfoLabel.Location = New System.Drawing.Point(5, 0)
        Me.InfoLabel.Margin = New System.Windows.Forms.Padding(5)
        Me.InfoLabel.Name = "LabelNC4"
        Me.InfoLabel.Size = New System.Drawing.Size(166, 19)
        Me.InfoLabel.TabIndex = 548
        Me.InfoLabel.Text = "New:"
        Me.InfoLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PreviewFrame
        '
        Me.PreviewFrame.Controls.Add(Me.CurrentPictureBox)
        Me.PreviewFrame.Dock = System.Windows.Forms.DockStyle.None
        Me.PreviewFrame.Location = New System.Drawing.Point(5, 202)
        Me.PreviewFrame.Name = "PanelBlueBorder3"
        Me.PreviewFrame.Padding = New System.Windows.Forms.Padding(1)
        Me.PreviewFrame.Size = New System.Drawing.Size(167, 176)
        Me.PreviewFrame.TabIndex = 533
        '
        'CurrentPictureBox
        '
        Me.CurrentPictureBox.BackColor = System.Drawing.Color.White
        Me.CurrentPictureBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CurrentPictureBox.Location = New System.Drawing.Point(1, 1)
        Me.CurrentPictureBox.Name = "PicBox_Current"
        Me.CurrentPictureBox.Padding = New System.Windows.Forms.Padding(1)
        Me.CurrentPictureBox.Size = New System.Drawing.Size(165, 174)
        Me.CurrentPictureBox.TabIndex = 0
        Me.CurrentPictureBox.TabStop = False
        '
        'NewPreviewFrame
        '
        Me.NewPreviewFrame.Controls.Add(Me.NewPictureBox)
        Me.NewPreviewFrame.Dock = System.Windows.Forms.DockStyle.None
        Me.NewPreviewFrame.Location = New System.Drawing.Point(5, 22)
        Me.NewPreviewFrame.Name = "PanelBlueBorder2"
        Me.NewPreviewFrame.Padding = New System.Windows.Forms.Padding(1)
        Me.NewPreviewFrame.Size = New System.Drawing.Size(167, 176)
        Me.NewPreviewFrame.TabIndex = 532
        '
        'NewPictureBox
        '
        Me.NewPictureBox.BackColor = System.Drawing.Color.White
        Me.NewPictureBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NewPictureBox.Location = New System.Drawing.Point(1, 1)
        Me.NewPictureBox.Name = "NewPicBox"
        Me.NewPictureBox.Padding = New System.Windows.Forms.Padding(1)
        Me.NewPictureBox.Size = New System.Drawing.Size(165, 174)
        Me.NewPictureBox.TabIndex = 0
        Me.NewPictureBox.TabStop = False
        '
        'FooterPanel
        '
        Me.FooterPanel.Controls.Add(Me.CancelButton)
        Me.FooterPanel.Controls.Add(Me.SaveButton)
        Me.FooterPanel.Controls.Add(Me.OkButton)
        Me.FooterPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FooterPanel.Location = New System.Drawing.Point(5, 545)
        Me.FooterPanel.Name = "PanelFormBack2"
        Me.FooterPanel.Padding = New System.Windows.Forms.Padding(10, 10, 10, 0)
        Me.FooterPanel.Size = New System.Drawing.Size(515, 45)
        Me.FooterPanel.TabIndex = 2
        '
        'LineDefaultStyleFrm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(520, 590)
        Me.Controls.Add(Me.OuterPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LineDefaultStyleFrm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Default Line Properties"
        Me.OuterPanel.ResumeLayout(False)
        Me.FramePanel.ResumeLayout(False)
        Me.BackgroundPanel.ResumeLayout(False)
        Me.ExtensionsSection.ResumeLayout(False)
        Me.ExtensionsSection.PerformLayout()
        CType(Me.AddEndSpin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AddStartSpin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.EndCapsSection.ResumeLayout(False)
        Me.EndCapsSection.PerformLayout()
        Me.ArrowsPanel.ResumeLayout(False)
        Me.ArrowsPanel.PerformLayout()
        Me.LineSection.ResumeLayout(False)
        Me.LineSection.PerformLayout()
        CType(Me.TransparencySpin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WidthSpin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PresetsPanel.ResumeLayout(False)
        Me.PresetsPanel.PerformLayout()
        Me.SidePanel.ResumeLayout(False)
        Me.PreviewFrame.ResumeLayout(False)
        CType(Me.CurrentPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NewPreviewFrame.ResumeLayout(False)
        CType(Me.NewPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FooterPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend Shadows WithEvents CancelButton As ButtonNC
    Friend WithEvents OkButton As ButtonNC
    Friend WithEvents Tips As System.Windows.Forms.ToolTip
    Friend WithEvents OuterPanel As PanelFormBack
    Friend WithEvents FramePanel As PanelBlueBorder
    Friend WithEvents WidthSpin As SpinBoxNC
    Friend WithEvents WidthCaption As LabelNC
    Friend WithEvents StyleCaption As LabelNC
    Friend WithEvents ArrowCaption As LabelNC
    Friend WithEvents FooterPanel As PanelFormBack
    Friend WithEvents SidePanel As PanelNC
    Friend WithEvents FillButton As SplitButton
    Friend WithEvents FillCaption As LabelNC
    Friend WithEvents PresetsButton As DropDownButton
    Friend WithEvents SaveButton As ButtonNC
    Friend WithEvents SideNoteLabel As LabelNC
    Friend WithEvents InfoLabel As LabelNC
    Friend WithEvents PreviewFrame As PanelBlueBorder
    Friend WithEvents CurrentPictureBox As PictureBoxNC
    Friend WithEvents NewPreviewFrame As PanelBlueBorder
    Friend WithEvents NewPictureBox As PictureBoxNC
    Friend WithEvents PatternButton As DropDownButton
    Friend WithEvents EndCapsButton As DropDownButton
    Friend WithEvents StartCapsButton As DropDownButton
    Friend WithEvents ShapeLabel As LabelNC
    Friend WithEvents ExtensionLabel As LabelNC
    Friend WithEvents TransparencySpin As SpinBoxNC
    Friend WithEvents ArrowsPanel As PanelNC
    Friend WithEvents TransparencyLabel As LabelNC
    Friend WithEvents AddStartSpin As SpinBoxNC
    Friend WithEvents AddStartLabel As LabelNC
    Friend WithEvents AddEndSpin As SpinBoxNC
    Friend WithEvents EndCapsSection As PanelHeadingUnderlineTop
    Friend WithEvents LineSection As PanelHeadingUnderlineTop
    Friend WithEvents ExtensionsSection As PanelHeadingUnderlineTop
    Friend WithEvents BackgroundPanel As PanelNC
    Friend WithEvents PresetsPanel As PanelNC
    Friend WithEvents PresetsLabel As LabelNC
End Class
End Namespace
