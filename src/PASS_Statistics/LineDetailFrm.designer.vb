Namespace PASS_2010
Partial Class LineDetailFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents panelFormBack As Controls.PanelFormBack
    Friend WithEvents panel As System.Windows.Forms.Panel
    Friend WithEvents cancelButton As Controls.ButtonNC
    Friend WithEvents okButton As Controls.ButtonNC
    Friend WithEvents panelNc2 As Controls.PanelNC
    Friend WithEvents panelNc6 As Controls.PanelNC
    Friend WithEvents splitButton3 As Controls.SplitButton
    Friend WithEvents headingLine4 As Controls.HeadingLine
    Friend WithEvents radioButton8 As Controls.RadioButtonNC
    Friend WithEvents radioButton9 As Controls.RadioButtonNC
    Friend WithEvents panelNc7 As Controls.PanelNC
    Friend WithEvents spinBoxNc2 As Controls.SpinBoxNC
    Friend WithEvents headingLine5 As Controls.HeadingLine
    Friend WithEvents radioButton10 As Controls.RadioButtonNC
    Friend WithEvents radioButton11 As Controls.RadioButtonNC
    Friend WithEvents panelNc8 As Controls.PanelNC
    Friend WithEvents headingLine6 As Controls.HeadingLine
    Friend WithEvents radioButton12 As Controls.RadioButtonNC
    Friend WithEvents radioButton13 As Controls.RadioButtonNC
    Friend WithEvents radioButton14 As Controls.RadioButtonNC
    Friend WithEvents splitButton4 As Controls.SplitButton
    Friend WithEvents panelNc15 As Controls.PanelNC
    Friend WithEvents radioColorGroup As Controls.RadioButtonNC
    Friend WithEvents radioColorLineDefault As Controls.RadioButtonNC
    Friend WithEvents radioColorCustom As Controls.RadioButtonNC
    Friend WithEvents fillButton As Controls.SplitButton
    Friend WithEvents panelNc16 As Controls.PanelNC
    Friend WithEvents spinWidth As Controls.SpinBoxNC
    Friend WithEvents radioWidthLineDefault As Controls.RadioButtonNC
    Friend WithEvents radioWidthCustom As Controls.RadioButtonNC
    Friend WithEvents panelNc17 As Controls.PanelNC
    Friend WithEvents radioStyleLineDefault As Controls.RadioButtonNC
    Friend WithEvents radioStyleCustom As Controls.RadioButtonNC
    Friend WithEvents panelBlueBorder1 As Controls.PanelBlueBorder
    Friend WithEvents panelNc1 As Controls.PanelNC
    Friend WithEvents presetsButton As Controls.DropDownButton
    Friend WithEvents saveButton As Controls.ButtonNC
    Friend WithEvents labelNc5 As Controls.LabelNC
    Friend WithEvents labelNc4 As Controls.LabelNC
    Friend WithEvents panelBlueBorder3 As Controls.PanelBlueBorder
    Friend WithEvents currentPicBox As Controls.PictureBoxNC
    Friend WithEvents panelBlueBorder2 As Controls.PanelBlueBorder
    Friend WithEvents newPicBox As Controls.PictureBoxNC
    Friend WithEvents stylePanel As Controls.PanelNC
    Friend WithEvents panelNc3 As Controls.PanelNC
    Friend WithEvents spinTransparency As Controls.SpinBoxNC
End Class
End Namespace
