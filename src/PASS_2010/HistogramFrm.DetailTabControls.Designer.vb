Namespace PASS_2010
Partial Class HistogramFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label1 As Global.Controls.LabelNC
    Friend WithEvents SplitButton12 As Global.Controls.SplitButton
    Friend ComboBox1 As Global.Controls.ComboBoxNC
    Friend WithEvents Panel12 As Global.Controls.PanelNC
    Friend ComboBox2 As Global.Controls.ComboBoxNC
    Friend WithEvents SplitButton22 As Global.Controls.SplitButton
    Friend WithEvents Label2 As Global.Controls.LabelNC
    Friend WithEvents CheckBox1 As Global.Controls.CheckBoxNC
    Friend WithEvents Panel22 As Global.Controls.PanelNC
    Friend WithEvents Panel3 As Global.Controls.PanelNC
    Friend Button1 As Global.Controls.ButtonNC
    Friend ComboBox3 As Global.Controls.ComboBoxNC
    Friend Button2 As Global.Controls.ButtonNC
    Friend WithEvents HeadingUnderline1 As Global.Controls.HeadingUnderline
    Friend WithEvents Panel4 As Global.Controls.PanelNC
    Friend Button3 As Global.Controls.ButtonNC
    Friend ComboBox4 As Global.Controls.ComboBoxNC
    Friend Button4 As Global.Controls.ButtonNC
    Friend WithEvents CheckBox2 As Global.Controls.CheckBoxNC
    Friend WithEvents CheckBox3 As Global.Controls.CheckBoxNC
    Friend WithEvents Panel5 As Global.Controls.PanelNC
    Friend WithEvents ComboBox5 As Global.Controls.ComboBoxNC
    Friend WithEvents Label3 As Global.Controls.LabelNC
    Friend WithEvents HeadingUnderline2 As Global.Controls.HeadingUnderline
    Friend WithEvents Panel6 As Global.Controls.PanelNC
    Friend ComboBox6 As Global.Controls.ComboBoxNC
    Friend WithEvents Label4 As Global.Controls.LabelNC
    Friend Button5 As Global.Controls.ButtonNC
    Friend WithEvents HeadingUnderline3 As Global.Controls.HeadingUnderline
    Friend WithEvents Label5 As Global.Controls.LabelNC
    Friend WithEvents Label6 As Global.Controls.LabelNC
    Friend WithEvents DetailTab As System.Windows.Forms.TabPage
    Friend WithEvents TopLabelPanel As Global.Controls.PanelLabelTop
    Friend WithEvents Panel72 As Global.Controls.PanelNC
    Friend WithEvents Panel8 As Global.Controls.PanelNC
    Friend WithEvents SplitButton3 As Global.Controls.SplitButton
    Friend ComboBox7 As Global.Controls.ComboBoxNC
    Friend WithEvents HeadingUnderline4 As Global.Controls.HeadingUnderline
    Friend WithEvents CheckBox4 As Global.Controls.CheckBoxNC
    Friend WithEvents Panel92 As Global.Controls.PanelNC
    Friend WithEvents SplitButton42 As Global.Controls.SplitButton
    Friend ComboBox8 As Global.Controls.ComboBoxNC
    Friend WithEvents CheckBox5 As Global.Controls.CheckBoxNC
    Friend WithEvents CheckBox6 As Global.Controls.CheckBoxNC
    Friend WithEvents Panel10 As Global.Controls.PanelNC
End Class
End Namespace
