Namespace PASS_2010
Partial Class BorderHistoFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents panelFormBack As Global.Controls.PanelFormBack
    Friend WithEvents PanelBlueBorder As Global.Controls.PanelBlueBorder
    Friend WithEvents panelNc5 As Global.Controls.PanelNC
    Friend WithEvents panelNc6 As Global.Controls.PanelNC
    Friend WithEvents panelNc8 As Global.Controls.PanelNC
    Friend WithEvents CheckBoxNc1 As Global.Controls.CheckBoxNC
    Friend WithEvents headingUnderline3 As Global.Controls.HeadingUnderline
    Friend WithEvents panelNc2 As Global.Controls.PanelNC
    Friend WithEvents SpinBoxNc1 As Global.Controls.SpinBoxNC
    Friend WithEvents LabelNc9 As Global.Controls.LabelNC
    Friend WithEvents SpinBoxNc2 As Global.Controls.SpinBoxNC
    Friend WithEvents LabelNc7 As Global.Controls.LabelNC
    Friend WithEvents panelNc7 As Global.Controls.PanelNC
    Friend WithEvents SplitButton1 As Global.Controls.SplitButton
    Friend WithEvents LabelNc6 As Global.Controls.LabelNC
    Friend WithEvents CheckBoxNc2 As Global.Controls.CheckBoxNC
    Friend WithEvents PanelNc9 As Global.Controls.PanelNC
    Friend WithEvents SplitButton2 As Global.Controls.SplitButton
    Friend WithEvents LabelNc4 As Global.Controls.LabelNC
    Friend WithEvents SpinBoxNc3 As Global.Controls.SpinBoxNC
    Friend WithEvents CheckBoxNc3 As Global.Controls.CheckBoxNC
    Friend WithEvents PanelNc11 As Global.Controls.PanelNC
    Friend WithEvents SplitButton3 As Global.Controls.SplitButton
    Friend WithEvents CheckBoxNc4 As Global.Controls.CheckBoxNC
    Friend WithEvents SpinBoxNc4 As Global.Controls.SpinBoxNC
    Friend WithEvents headingUnderline1 As Global.Controls.HeadingUnderline
    Friend WithEvents LabelNc8 As Global.Controls.LabelNC
    Friend WithEvents panelNc1 As Global.Controls.PanelNC
    Friend WithEvents ButtonNc1 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNc2 As Global.Controls.ButtonNC
    Friend WithEvents ComboBoxNc1 As Global.Controls.ComboBoxNC
    Friend WithEvents panelNc10 As Global.Controls.PanelNC
    Friend WithEvents SplitButton4 As Global.Controls.SplitButton
    Friend WithEvents LabelNc1 As Global.Controls.LabelNC
    Friend WithEvents SpinBoxNc5 As Global.Controls.SpinBoxNC
    Friend WithEvents LabelNc2 As Global.Controls.LabelNC
    Friend WithEvents panelNc3 As Global.Controls.PanelNC
    Friend WithEvents panelNc4 As Global.Controls.PanelNC
    Friend WithEvents LabelNc5 As Global.Controls.LabelNC
    Friend WithEvents headingUnderline2 As Global.Controls.HeadingUnderline
    Friend WithEvents ComboBoxNc2 As Global.Controls.ComboBoxNC
    Friend WithEvents LabelNc3 As Global.Controls.LabelNC
    Friend WithEvents ComboBoxNc3 As Global.Controls.ComboBoxNC
    Friend WithEvents ComboBoxNc4 As Global.Controls.ComboBoxNC
    Friend WithEvents CheckBoxNc5 As Global.Controls.CheckBoxNC
End Class
End Namespace
