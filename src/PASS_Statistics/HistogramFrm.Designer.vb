Namespace PASS_Statistics
Partial Class HistogramFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label1 As Controls.LabelNC
    Friend WithEvents Panel1 As Controls.PanelNC
    Friend WithEvents Button1 As Controls.ButtonNC
    Friend WithEvents CheckBox1 As Controls.CheckBoxNC
    Friend WithEvents Panel2 As Controls.PanelNC
    Friend WithEvents Label2 As Controls.LabelNC
    Friend WithEvents Button2 As Controls.ButtonNC
    Friend WithEvents ComboBox1 As Controls.ComboBoxNC
    Friend WithEvents Button3 As Controls.ButtonNC
    Friend WithEvents Panel3 As Controls.PanelNC
    Friend WithEvents Button4 As Controls.ButtonNC
    Friend WithEvents CheckBox2 As Controls.CheckBoxNC
    Friend WithEvents Panel4 As Controls.PanelNC
    Friend WithEvents ComboBox2 As Controls.ComboBoxNC
    Friend WithEvents ComboBox3 As Controls.ComboBoxNC
    Friend WithEvents Label3 As Controls.LabelNC
    Friend WithEvents Label4 As Controls.LabelNC
    Friend WithEvents Label5 As Controls.LabelNC
    Friend WithEvents HeadingUnderline1 As Controls.HeadingUnderline
    Friend WithEvents Panel5 As Controls.PanelNC
    Friend WithEvents SplitButton1 As Controls.SplitButton
    Friend WithEvents Label6 As Controls.LabelNC
    Friend WithEvents ComboBox4 As Controls.ComboBoxNC
    Friend WithEvents Panel6 As Controls.PanelNC
    Friend WithEvents ComboBox5 As Controls.ComboBoxNC
    Friend WithEvents Label7 As Controls.LabelNC
    Friend WithEvents SplitButton2 As Controls.SplitButton
    Friend WithEvents CheckBox3 As Controls.CheckBoxNC
    Friend WithEvents CheckBox4 As Controls.CheckBoxNC
    Friend WithEvents Panel7 As Controls.PanelNC
    Friend WithEvents Panel8 As Controls.PanelNC
    Friend WithEvents Button5 As Controls.ButtonNC
    Friend WithEvents ComboBox6 As Controls.ComboBoxNC
    Friend WithEvents Button6 As Controls.ButtonNC
    Friend WithEvents HeadingUnderline2 As Controls.HeadingUnderline
    Friend WithEvents Panel9 As Controls.PanelNC
    Friend WithEvents Button7 As Controls.ButtonNC
    Friend WithEvents ComboBox7 As Controls.ComboBoxNC
    Friend WithEvents Button8 As Controls.ButtonNC
    Friend WithEvents CheckBox5 As Controls.CheckBoxNC
    Friend WithEvents CheckBox6 As Controls.CheckBoxNC
    Friend WithEvents Panel10 As Controls.PanelNC
    Friend WithEvents ComboBox8 As Controls.ComboBoxNC
    Friend WithEvents Button9 As Controls.ButtonNC
    Friend WithEvents ComboBox9 As Controls.ComboBoxNC
End Class
End Namespace
