Namespace PASS_2010
Partial Class ScatterPlotFrm1
    Inherits System.Windows.Forms.Form

    Friend WithEvents textBoxGLabelText As Global.Controls.TextBoxNC
    Friend WithEvents btnGLabelFont As Global.Controls.ButtonNC
    Friend WithEvents btnGLabelShiftI As Global.Controls.ButtonNC
    Friend WithEvents tabPage16b As System.Windows.Forms.TabPage
    Friend WithEvents panel2 As Global.Controls.PanelNC
    Friend WithEvents headingUnderline38 As Global.Controls.HeadingUnderline
    Friend WithEvents btnGLabelShift As Global.Controls.ButtonNC
    Friend WithEvents checkGLabelCustomLabel As Global.Controls.CheckBoxNC
    Friend WithEvents checkGLabelCustomFont As Global.Controls.CheckBoxNC
    Friend WithEvents checkGLabelCustomLayout As Global.Controls.CheckBoxNC
    Friend WithEvents panel5 As Global.Controls.PanelNC
    Friend WithEvents label179 As Global.Controls.LabelNC
    Friend WithEvents label180 As Global.Controls.LabelNC
    Friend WithEvents spinGLabelSymbolSize As Global.Controls.SpinBoxNC
    Friend WithEvents headingUnderline39 As Global.Controls.HeadingUnderline
    Friend WithEvents label173 As Global.Controls.LabelNC
    Friend WithEvents dropDownGLabelColorSource As Global.Controls.ComboBoxNC
    Friend WithEvents labelNc28 As Global.Controls.LabelNC
    Friend WithEvents dropDownGLabelTextSource As Global.Controls.ComboBoxNC
    Friend WithEvents panelNc75 As Global.Controls.PanelNC
    Friend WithEvents panelNc13 As Global.Controls.PanelNC
    Friend WithEvents checkTLabelCustomLayout As Global.Controls.CheckBoxNC
    Friend WithEvents checkTLabelCustomFont As Global.Controls.CheckBoxNC
    Friend WithEvents headingUnderline52 As Global.Controls.HeadingUnderline
    Friend WithEvents panel9 As Global.Controls.PanelNC
    Friend WithEvents label187 As Global.Controls.LabelNC
    Friend WithEvents headingUnderline56 As Global.Controls.HeadingUnderline
    Friend WithEvents panel10 As Global.Controls.PanelNC
    Friend WithEvents labelNc40 As Global.Controls.LabelNC
    Friend WithEvents dropDownTLabelWidthSource As Global.Controls.ComboBoxNC
    Friend WithEvents label191 As Global.Controls.LabelNC
    Friend WithEvents dropDownTLabelColorSource As Global.Controls.ComboBoxNC
    Friend WithEvents btnTLabelShift As Global.Controls.ButtonNC
    Friend WithEvents btnTLabelFont As Global.Controls.ButtonNC
    Friend WithEvents headingUnderline57 As Global.Controls.HeadingUnderline
    Friend WithEvents spinTLabelWidthI As Global.Controls.SpinBoxNC
    Friend WithEvents btnTLabelShiftI As Global.Controls.ButtonNC
    Friend WithEvents btnTLabelFontI As Global.Controls.ButtonNC
    Friend WithEvents spinTLabelLengthI As Global.Controls.SpinBoxNC
    Friend WithEvents checkTLabelCustomLength As Global.Controls.CheckBoxNC
    Friend WithEvents checkTLabelCustomWidth As Global.Controls.CheckBoxNC
    Friend WithEvents spinTLabelLength As Global.Controls.SpinBoxNC
    Friend WithEvents label178 As Global.Controls.LabelNC
    Friend WithEvents spinTLabelWidth As Global.Controls.SpinBoxNC
    Friend WithEvents panelNc76 As Global.Controls.PanelNC
    Friend WithEvents comboTrendLineLabel As Global.Controls.ComboBoxNC
End Class
End Namespace
