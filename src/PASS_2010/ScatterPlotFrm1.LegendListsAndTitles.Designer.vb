Namespace PASS_2010
Partial Class ScatterPlotFrm1
    Inherits System.Windows.Forms.Form

    Friend WithEvents _btnLegend2Shift As Controls.ButtonNC
    Friend WithEvents _comboLegend2 As Controls.ComboBoxNC
    Friend WithEvents _btnLegend2Font As Controls.ButtonNC
    Friend WithEvents _checkLegendShowTitle As Controls.CheckBoxNC
    Friend WithEvents _checkLegendNewColTrend As Controls.CheckBoxNC
    Friend WithEvents _spinGLabVSpace As Controls.SpinBoxNC
    Friend WithEvents _checkLegendVSpaceGroup As Controls.CheckBoxNC
    Friend WithEvents _spinTLabVSpace As Controls.SpinBoxNC
    Friend WithEvents _checkLegendVSpaceTrend As Controls.CheckBoxNC
    Friend WithEvents _spinVLabVSpace As Controls.SpinBoxNC
    Friend WithEvents _checkLegendVSpaceValue As Controls.CheckBoxNC
    Friend WithEvents _spinRLabVSpace As Controls.SpinBoxNC
    Friend WithEvents _checkLegendVSpaceRefSym As Controls.CheckBoxNC
    Friend WithEvents _spinLegendMargBetweenRows As Controls.SpinBoxNC
    Friend WithEvents _listBoxTrendLines As System.Windows.Forms.CheckedListBox
    Friend WithEvents _listBoxLegendExtraSymbols As System.Windows.Forms.CheckedListBox
    Friend WithEvents _listBoxLegendExtraLines As System.Windows.Forms.CheckedListBox
    Friend WithEvents _listBoxGroupLegend As System.Windows.Forms.CheckedListBox
    Friend WithEvents _listBoxExtraLines As System.Windows.Forms.CheckedListBox
    Friend WithEvents _listBoxExtraSymbols As System.Windows.Forms.CheckedListBox
    Friend WithEvents _listBoxComment As System.Windows.Forms.CheckedListBox
    Friend WithEvents _textBoxLegendTitleGroup As Controls.TextBoxNC
    Friend WithEvents _checkLegendTitleGroup As Controls.CheckBoxNC
    Friend WithEvents _btnLegendTitleLayoutGroup As Controls.ButtonNC
    Friend WithEvents _btnLegendTitleFontGroup As Controls.ButtonNC
    Friend WithEvents _btnLegendTitleLayoutTrend As Controls.ButtonNC
    Friend WithEvents _btnLegendTitleFontTrend As Controls.ButtonNC
    Friend WithEvents _textBoxLegendTitleTrend As Controls.TextBoxNC
    Friend WithEvents _checkLegendTitleTrend As Controls.CheckBoxNC
    Friend WithEvents _btnLegendTitleLayoutValue As Controls.ButtonNC
    Friend WithEvents _btnLegendTitleFontValue As Controls.ButtonNC
    Friend WithEvents _textBoxLegendTitleValue As Controls.TextBoxNC

End Class
End Namespace
