Namespace PASS_2010
Partial Public NotInheritable Class OptionsFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents SpinBox1 As Global.Controls.SpinBoxNC
    Friend WithEvents Label7 As Global.Controls.LabelNC
    Friend WithEvents Label4 As Global.Controls.LabelNC
    Friend WithEvents SpinBox2 As Global.Controls.SpinBoxNC
    Friend WithEvents tabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents VersionLabel As Global.Controls.LabelNC
    Friend WithEvents Label11 As Global.Controls.LabelNC
    Friend WithEvents SpinBox3 As Global.Controls.SpinBoxNC
    Friend WithEvents FirstTabPage As System.Windows.Forms.TabPage
    Friend WithEvents HintLabel As Global.Controls.LabelNC
    Friend WithEvents CheckBox1 As Global.Controls.CheckBoxNC
    Friend WithEvents ComboBox1 As Global.Controls.ComboBoxNC
    Friend WithEvents SpinBox4 As Global.Controls.SpinBoxNC
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label2 As Global.Controls.LabelNC
    Friend WithEvents Panel3 As Global.Controls.PanelNC
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents LeftPanel As Global.Controls.PanelNC
    Friend WithEvents SpinBox5 As Global.Controls.SpinBoxNC
    Friend WithEvents Label6 As Global.Controls.LabelNC
    Friend WithEvents Label3 As Global.Controls.LabelNC
    Friend WithEvents SpinBox6 As Global.Controls.SpinBoxNC
    Friend WithEvents panelHeadingUnderlineTop3 As Global.Controls.PanelHeadingUnderlineTop
    Friend WithEvents panelHeadingUnderlineTop2 As Global.Controls.PanelHeadingUnderlineTop
    Friend WithEvents panelHeadingUnderlineTop1 As Global.Controls.PanelHeadingUnderlineTop
    Friend WithEvents panelHeadingUnderlineTop4 As Global.Controls.PanelHeadingUnderlineTop
    Friend WithEvents Label9 As Global.Controls.LabelNC
    Friend WithEvents Label10 As Global.Controls.LabelNC
    Friend WithEvents panelHeadingUnderlineTop5 As Global.Controls.PanelHeadingUnderlineTop
    Friend WithEvents panelHeadingUnderlineTop6 As Global.Controls.PanelHeadingUnderlineTop
    Friend WithEvents panelHeadingUnderlineTop8 As Global.Controls.PanelHeadingUnderlineTop
    Friend WithEvents panelHeadingUnderlineTop7 As Global.Controls.PanelHeadingUnderlineTop
    Friend WithEvents panelHeadingUnderlineTop9 As Global.Controls.PanelHeadingUnderlineTop
    Friend WithEvents CheckBox2 As Global.Controls.CheckBoxNC
    Friend WithEvents AltRadioButton As Global.Controls.RadioButtonNC
    Friend WithEvents Panel2 As Global.Controls.PanelNC
    Friend WithEvents RadioButton2 As Global.Controls.RadioButtonNC
    Friend WithEvents RadioButton3 As Global.Controls.RadioButtonNC
    Friend WithEvents Label5 As Global.Controls.LabelNC
    Friend WithEvents SecondTabPage As System.Windows.Forms.TabPage
    Friend WithEvents PanelHeadingUnderlineTop10 As Global.Controls.PanelHeadingUnderlineTop
    Friend WithEvents labelNC18 As Global.Controls.LabelNC
End Class
End Namespace
