Namespace PASS_2010
Partial Class LineDetailFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents panelFormBack As Controls.PanelFormBack
    Friend WithEvents panel As System.Windows.Forms.Panel
    Friend WithEvents Button As Controls.ButtonNC
    Friend WithEvents Button2 As Controls.ButtonNC
    Friend WithEvents panelNc2 As Controls.PanelNC
    Friend WithEvents panelNc6 As Controls.PanelNC
    Friend WithEvents splitButton3 As Controls.SplitButton
    Friend WithEvents HeadingLine As Controls.HeadingLine
    Friend WithEvents radioButton8 As Controls.RadioButtonNC
    Friend WithEvents radioButton9 As Controls.RadioButtonNC
    Friend WithEvents panelNc7 As Controls.PanelNC
    Friend WithEvents SpinBox As Controls.SpinBoxNC
    Friend WithEvents HeadingLine2 As Controls.HeadingLine
    Friend WithEvents radioButton10 As Controls.RadioButtonNC
    Friend WithEvents radioButton11 As Controls.RadioButtonNC
    Friend WithEvents panelNc8 As Controls.PanelNC
    Friend WithEvents HeadingLine3 As Controls.HeadingLine
    Friend WithEvents radioButton12 As Controls.RadioButtonNC
    Friend WithEvents radioButton13 As Controls.RadioButtonNC
    Friend WithEvents radioButton14 As Controls.RadioButtonNC
    Friend WithEvents SplitButton2 As Controls.SplitButton
    Friend WithEvents PanelNC5 As Controls.PanelNC
    Friend WithEvents RadioButton As Controls.RadioButtonNC
    Friend WithEvents RadioButton2 As Controls.RadioButtonNC
    Friend WithEvents RadioButton3 As Controls.RadioButtonNC
    Friend WithEvents SplitButton As Controls.SplitButton
    Friend WithEvents PanelNC As Controls.PanelNC
    Friend WithEvents SpinBox2 As Controls.SpinBoxNC
    Friend WithEvents RadioButton4 As Controls.RadioButtonNC
    Friend WithEvents RadioButton5 As Controls.RadioButtonNC
    Friend WithEvents PanelNC4 As Controls.PanelNC
    Friend WithEvents RadioButton6 As Controls.RadioButtonNC
    Friend WithEvents RadioButton7 As Controls.RadioButtonNC
    Friend WithEvents PanelBlueBorder As Controls.PanelBlueBorder
    Friend WithEvents PanelNC10 As Controls.PanelNC
    Friend WithEvents DropDownButton As Controls.DropDownButton
    Friend WithEvents Button3 As Controls.ButtonNC
    Friend WithEvents Label As Controls.LabelNC
    Friend WithEvents Label2 As Controls.LabelNC
    Friend WithEvents panelBlueBorder3 As Controls.PanelBlueBorder
    Friend WithEvents PictureBox As Controls.PictureBoxNC
    Friend WithEvents panelBlueBorder2 As Controls.PanelBlueBorder
    Friend WithEvents PictureBox2 As Controls.PictureBoxNC
    Friend WithEvents PanelNC9 As Controls.PanelNC
    Friend WithEvents panelNc3 As Controls.PanelNC
    Friend WithEvents TransparencySpin As Controls.SpinBoxNC
End Class
End Namespace
