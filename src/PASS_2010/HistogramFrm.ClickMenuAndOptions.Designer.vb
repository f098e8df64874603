Namespace PASS_2010
Partial Class HistogramFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents ClickMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClickMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClickMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClickMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClickMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClickMenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectionComboBox As Controls.ComboBoxNC
    Friend WithEvents CaptionLabel1 As Controls.LabelNC
    Friend WithEvents OptionCheckBox1 As Controls.CheckBoxNC
    Friend WithEvents OptionCheckBox2 As Controls.CheckBoxNC
    Friend WithEvents OptionCheckBox3 As Controls.CheckBoxNC
    Friend WithEvents SplitButton1 As Controls.SplitButton
    Friend WithEvents Panel2 As Controls.PanelNC
    Friend WithEvents OptionCheckBox4 As Controls.CheckBoxNC
    Friend WithEvents SplitButton2 As Controls.SplitButton
    Friend WithEvents CaptionLabel2 As Controls.LabelNC
    Friend WithEvents SpinBox1 As Controls.SpinBoxNC
    Friend WithEvents Panel42 As Controls.PanelNC
    Friend WithEvents Panel62 As Controls.PanelNC
    Friend WithEvents SplitButton32 As Controls.SplitButton
    Friend WithEvents CaptionLabel3 As Controls.LabelNC
    Friend WithEvents SpinBox2 As Controls.SpinBoxNC
    Friend WithEvents OptionCheckBox5 As Controls.CheckBoxNC
    Friend WithEvents OptionCheckBox6 As Controls.CheckBoxNC
    Friend WithEvents HeadingUnderline As Controls.HeadingUnderline
    Friend WithEvents SplitButton5 As Controls.SplitButton
    Friend WithEvents CaptionLabel4 As Controls.LabelNC
    Friend WithEvents SpinBox3 As Controls.SpinBoxNC
    Friend WithEvents OptionCheckBox7 As Controls.CheckBoxNC
    Friend WithEvents SplitButton6 As Controls.SplitButton
    Friend WithEvents OptionCheckBox8 As Controls.CheckBoxNC

End Class
End Namespace
