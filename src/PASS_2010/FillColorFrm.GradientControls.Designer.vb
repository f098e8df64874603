Namespace PASS_2010
Partial Class FillColorFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents ColorPictureBox As Controls.PictureBoxNC
    Friend WithEvents FillPanel As Controls.PanelNC
    Friend WithEvents FillContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents FirstMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SecondMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FirstButton As Controls.ButtonNC
    Friend WithEvents SecondButton As Controls.ButtonNC
    Friend WithEvents FirstSpinBox As Controls.SpinBoxNC
    Friend WithEvents FirstLabel2 As Controls.LabelNC
    Friend WithEvents ThirdButton As Controls.ButtonNC
    Friend WithEvents FourthButton As Controls.ButtonNC
    Friend WithEvents SecondPictureBox As Controls.PictureBoxNC
    Friend WithEvents DrawingContainer As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents CircleShape As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents FirstComboBox As Controls.ComboBoxNC
    Friend WithEvents SecondSpinBox As Controls.SpinBoxNC
    Friend WithEvents ThirdComboBox As Controls.ComboBoxNC
    Friend WithEvents HelpToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents SecondLabel As Controls.LabelNC
    Friend WithEvents ThirdLabel As Controls.LabelNC
    Friend WithEvents RefreshTimer As System.Windows.Forms.Timer
    Friend WithEvents FirstRadioButton As Controls.RadioButtonNC
    Friend WithEvents SecondRadioButton As Controls.RadioButtonNC
    Friend WithEvents SecondComboBox As Controls.ComboBoxNC
    Friend WithEvents FirstLineShape As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents SecondLineShape As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents ThirdRadioButton As Controls.RadioButtonNC
End Class
End Namespace
