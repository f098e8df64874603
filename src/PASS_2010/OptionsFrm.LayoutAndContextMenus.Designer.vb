Namespace PASS_2010
Partial Class OptionsFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents FormBackPanel As Controls.PanelFormBack
    Friend WithEvents BlueBorderPanel As Controls.PanelBlueBorder
    Friend WithEvents NcPanelMain As Controls.PanelNC
    Friend WithEvents ContentPanel As Controls.PanelNC
    Friend WithEvents MainTabControl As Controls.TabControlNC
    Friend WithEvents tabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents tabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents HeaderBorderPanel As Controls.PanelBlueBorder
    Friend WithEvents FooterPanel As Controls.PanelNC
    Friend WithEvents ItemContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents FileMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FirstSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ViewMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SecondSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OptionsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TrayContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ShowMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HideMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ThirdSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SaveMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LoadMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ResetMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FourthSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CloseMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OkButton As Controls.ButtonNC
    Friend WithEvents LogCheckBox As Controls.CheckBoxNC
    Friend WithEvents NameTextBox As Controls.TextBoxNC
    Friend WithEvents EnableCheckBox As Controls.CheckBoxNC
    Friend WithEvents ApplyCheckBox As Controls.CheckBoxNC
    Friend WithEvents ShowCheckBox As Controls.CheckBoxNC
    Friend WithEvents AutoSaveCheckBox As Controls.CheckBoxNC
    Friend WithEvents StatusLabel As Controls.LabelNC
    Friend WithEvents TitleLabel As Controls.LabelNC
    Friend WithEvents Panel1 As Controls.PanelNC
    Friend WithEvents RadioButton1 As Controls.RadioButtonNC
    Friend WithEvents OptionRadioButton As Controls.RadioButtonNC
    Friend WithEvents Label1 As Controls.LabelNC
    Friend WithEvents LimitSpinBox As Controls.SpinBoxNC
    Friend WithEvents Label8 As Controls.LabelNC
    Friend WithEvents CaptionLabel As Controls.LabelNC
End Class
End Namespace
