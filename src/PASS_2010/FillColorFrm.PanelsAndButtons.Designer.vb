Namespace PASS_2010
Partial Class FillColorFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents SecondSpinBox2 As Controls.SpinBoxNC
    Friend WithEvents ValueSpinBox As Controls.SpinBoxNC
    Friend WithEvents InfoLabel As Controls.LabelNC
    Friend WithEvents ColorPreviewBox As Controls.PictureBoxNC
    Friend WithEvents ColorPanel As Controls.PanelNC
    Friend WithEvents StatusLabel As Controls.LabelNC
    Friend WithEvents CaptionLabel As Controls.LabelNC
    Friend WithEvents ApplySplitButton As Controls.SplitButton
    Friend WithEvents ColorDropDownButton As Controls.DropDownButton
    Friend WithEvents OkButton As Controls.ButtonNC
    Friend WithEvents CancelButton As Controls.ButtonNC
    Friend WithEvents StyleDropDownButton As Controls.DropDownButton
    Friend WithEvents ThirdLabel2 As Controls.LabelNC
    Friend WithEvents SwatchBox As Controls.PictureBoxNC
    Friend WithEvents PreviewBox As Controls.PictureBoxNC
    Friend WithEvents HintLabel As Controls.LabelNC
    Friend WithEvents ResetButton As Controls.ButtonNC
    Friend WithEvents BorderPanel As Controls.PanelBlueBorder
    Friend WithEvents BackPanel As Controls.PanelFormBack
    Friend WithEvents ContentPanel As Controls.PanelNC
    Friend WithEvents HeaderPanel As Controls.PanelNC
    Friend WithEvents ConfirmSplitButton As Controls.SplitButton
    Friend WithEvents label15 As Controls.LabelNC
    Friend WithEvents SidePanel As Controls.PanelNC
    Friend WithEvents FooterPanel As Controls.PanelNC
    Friend WithEvents FileMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
End Namespace
