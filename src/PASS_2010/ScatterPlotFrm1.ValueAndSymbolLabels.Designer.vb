Namespace PASS_2010
Partial Class ScatterPlotFrm1
    Inherits System.Windows.Forms.Form

    Friend WithEvents _dropDownVLabelColorSource As Controls.ComboBoxNC
    Friend WithEvents _btnVLabelShift As Controls.ButtonNC
    Friend WithEvents _btnVLabelFont As Controls.ButtonNC
    Friend WithEvents _dropDownSLabelColorSource As Controls.ComboBoxNC
    Friend WithEvents _btnSLabelShift As Controls.ButtonNC
    Friend WithEvents _btnSLabelFont As Controls.ButtonNC
    Friend WithEvents _spinVLabelLengthI As Controls.SpinBoxNC
    Friend WithEvents _spinVLabelWidthI As Controls.SpinBoxNC
    Friend WithEvents _btnVLabelShiftI As Controls.ButtonNC
    Friend WithEvents _btnVLabelFontI As Controls.ButtonNC
    Friend WithEvents _checkVLabCustomLength As Controls.CheckBoxNC
    Friend WithEvents _checkVLabCustomWidth As Controls.CheckBoxNC
    Friend WithEvents _checkVLabCustomLayout As Controls.CheckBoxNC
    Friend WithEvents _checkVLabCustomFont As Controls.CheckBoxNC
    Friend WithEvents _headingUnderlineVLabelCustom As Controls.HeadingUnderline
    Friend WithEvents _spinVLabelWidth As Controls.SpinBoxNC
End Class

End Namespace
