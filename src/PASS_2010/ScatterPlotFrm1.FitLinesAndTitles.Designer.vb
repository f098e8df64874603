Namespace PASS_2010
Partial NotInheritable Class ScatterPlotFrm1
    Inherits System.Windows.Forms.Form

    Friend WithEvents label190 As Controls.LabelNC
    Friend WithEvents label196 As Controls.LabelNC
    Friend WithEvents label197 As Controls.LabelNC
    Friend WithEvents label199 As Controls.LabelNC
    Friend WithEvents checkSunflowers As Controls.CheckBoxNC
    Friend WithEvents checkLinReg As Controls.CheckBoxNC
    Friend WithEvents checkConnect As Controls.CheckBoxNC
    Friend WithEvents checkSpline As Controls.CheckBoxNC
    Friend WithEvents checkMedSmth As Controls.CheckBoxNC
    Friend WithEvents checkLoess As Controls.CheckBoxNC
    Friend WithEvents checkPoly As Controls.CheckBoxNC
    Friend WithEvents checkClMean As Controls.CheckBoxNC
    Friend WithEvents checkClInd As Controls.CheckBoxNC
    Friend WithEvents checkResids As Controls.CheckBoxNC
    Friend WithEvents panelBlueTop1 As Controls.PanelBlueTop
    Friend WithEvents label1 As Controls.LabelNC
    Friend WithEvents label2 As Controls.LabelNC
    Friend WithEvents headingLine3 As Controls.HeadingLine
    Friend WithEvents headingUnderline27 As Controls.HeadingUnderline
    Friend WithEvents headingUnderline28 As Controls.HeadingUnderline
    Friend WithEvents label3 As Controls.LabelNC
    Friend WithEvents label4 As Controls.LabelNC
    Friend WithEvents comboBox4 As Controls.ComboBoxNC
    Friend WithEvents comboBox5 As Controls.ComboBoxNC
    Friend WithEvents label5 As Controls.LabelNC
    Friend WithEvents panel33 As Controls.PanelNC
    Friend checkBox2 As Controls.CheckBoxNC
    Friend checkBox3 As Controls.CheckBoxNC
    Friend WithEvents comboBox6 As Controls.ComboBoxNC
    Friend WithEvents button1 As Controls.ButtonNC
    Friend WithEvents panel35 As Controls.PanelNC
    Friend checkBox4 As Controls.CheckBoxNC
    Friend checkBox5 As Controls.CheckBoxNC
    Friend WithEvents comboBox7 As Controls.ComboBoxNC
    Friend WithEvents button10 As Controls.ButtonNC
    Friend WithEvents comboLegend As Controls.ComboBoxNC
    Friend WithEvents btnLegendFont As Controls.ButtonNC
    Friend WithEvents btnTitleTop1Font As Controls.ButtonNC
    Friend WithEvents checkLegend As Controls.CheckBoxNC
    Friend WithEvents checkTitleTop1 As Controls.CheckBoxNC
    Friend WithEvents btnTitleBottom2Font As Controls.ButtonNC
    Friend WithEvents btnTitleTop2Font As Controls.ButtonNC
    Friend WithEvents comboTitleBottom2 As Controls.ComboBoxNC
    Friend WithEvents checkTitleTop2 As Controls.CheckBoxNC
    Friend WithEvents comboTitleBottom1 As Controls.ComboBoxNC
End Class
End Namespace
