Namespace PASS_2010
Partial Class BorderDTraceFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents PanelFormBack As Controls.PanelFormBack
    Friend WithEvents PanelBlueBorder As Controls.PanelBlueBorder
    Friend WithEvents PanelNC1 As Controls.PanelNC
    Friend WithEvents PanelNC2 As Controls.PanelNC
    Friend WithEvents LabelNC1 As Controls.LabelNC
    Friend WithEvents CheckBoxNC1 As Controls.CheckBoxNC
    Friend WithEvents PanelNC3 As Controls.PanelNC
    Friend WithEvents SplitButton1 As Controls.SplitButton
    Friend WithEvents LabelNC2 As Controls.LabelNC
    Friend WithEvents SplitButton2 As Controls.SplitButton
    Friend WithEvents LabelNC3 As Controls.LabelNC
    Friend WithEvents SpinBoxNC1 As Controls.SpinBoxNC
    Friend WithEvents CheckBoxNC2 As Controls.CheckBoxNC
    Friend WithEvents SpinBoxNC2 As Controls.SpinBoxNC
    Friend WithEvents SpinBoxNC3 As Controls.SpinBoxNC
    Friend WithEvents PanelNC4 As Controls.PanelNC
    Friend WithEvents LabelNC4 As Controls.LabelNC
    Friend WithEvents HeadingUnderline1 As Controls.HeadingUnderline
    Friend WithEvents PanelNC5 As Controls.PanelNC
    Friend WithEvents SpinBoxNC4 As Controls.SpinBoxNC
    Friend WithEvents LabelNC5 As Controls.LabelNC
    Friend WithEvents SpinBoxNC5 As Controls.SpinBoxNC
    Friend WithEvents LabelNC6 As Controls.LabelNC
    Friend WithEvents PanelNC6 As Controls.PanelNC
    Friend WithEvents SplitButton3 As Controls.SplitButton
    Friend WithEvents LabelNC7 As Controls.LabelNC
    Friend WithEvents SpinBoxNC6 As Controls.SpinBoxNC
    Friend WithEvents CheckBoxNC3 As Controls.CheckBoxNC
    Friend WithEvents PanelNC7 As Controls.PanelNC
    Friend WithEvents SplitButton4 As Controls.SplitButton
    Friend WithEvents CheckBoxNC4 As Controls.CheckBoxNC
    Friend WithEvents SpinBoxNC7 As Controls.SpinBoxNC
    Friend WithEvents HeadingUnderline2 As Controls.HeadingUnderline
    Friend WithEvents LabelNC8 As Controls.LabelNC
    Friend WithEvents PanelNC8 As Controls.PanelNC
    Friend WithEvents ButtonNC1 As Controls.ButtonNC
    Friend WithEvents ButtonNC2 As Controls.ButtonNC
    Friend WithEvents PanelNC9 As Controls.PanelNC
    Friend WithEvents PanelNC10 As Controls.PanelNC
    Friend WithEvents PanelNC11 As Controls.PanelNC
    Friend WithEvents LabelNC9 As Controls.LabelNC
    Friend WithEvents HeadingUnderline3 As Controls.HeadingUnderline
    Friend WithEvents ComboBoxNC1 As Controls.ComboBoxNC
    Friend WithEvents ComboBoxNC2 As Controls.ComboBoxNC
    Friend WithEvents LabelNC10 As Controls.LabelNC
End Class
End Namespace
