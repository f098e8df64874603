Namespace PASS_2010
Partial NotInheritable Class ScatterPlotFrm1
    Inherits System.Windows.Forms.Form

    Friend WithEvents btnNewSp As Controls.ButtonNC
    Friend WithEvents btnMakeScatPlot As Controls.ButtonNC
    Friend WithEvents panelNc27 As Controls.PanelNC
    Friend WithEvents panelNc17 As Controls.PanelNC
    Friend WithEvents panelNc33 As Controls.PanelNC
    Friend WithEvents label56 As Controls.LabelNC
    Friend WithEvents label16 As Controls.LabelNC
    Friend WithEvents headingUnderline35 As Controls.HeadingUnderline
    Friend WithEvents panelNc30 As Controls.PanelNC
    Friend WithEvents headingUnderline34 As Controls.HeadingUnderline
    Friend WithEvents panelNc21 As Controls.PanelNC
    Friend WithEvents headingUnderline33 As Controls.HeadingUnderline
    Friend WithEvents label141 As Controls.LabelNC
    Friend WithEvents label144 As Controls.LabelNC
    Friend WithEvents btnTopLabelShift As Controls.ButtonNC
    Friend WithEvents btnLeftLabelShift As Controls.ButtonNC
    Friend WithEvents btnTitleBottom2Shift As Controls.ButtonNC
    Friend WithEvents btnTitleTop1Shift As Controls.ButtonNC
    Friend WithEvents btnTitleBottom1Shift As Controls.ButtonNC
    Friend WithEvents btnTitleTop2Shift As Controls.ButtonNC
    Friend WithEvents btnLeftRefLabShift As Controls.ButtonNC
    Friend WithEvents btnBottomRefLabShift As Controls.ButtonNC
    Friend WithEvents btnLegendShift As Controls.ButtonNC
    Friend WithEvents label150 As Controls.LabelNC
    Friend WithEvents label149 As Controls.LabelNC
    Friend WithEvents label14 As Controls.LabelNC
    Friend WithEvents hintUnderline As Controls.HeadingUnderline
    Friend WithEvents panelNc9 As Controls.PanelNC
    Friend WithEvents btnBottomLabelShift As Controls.ButtonNC
    Friend WithEvents comboBottomLabel As Controls.ComboBoxNC
    Friend WithEvents btnBottomAxisLabelFont As Controls.ButtonNC
    Friend WithEvents panelNc11 As Controls.PanelNC
    Friend WithEvents btnRightLabelShift As Controls.ButtonNC
    Friend WithEvents comboRightLabel As Controls.ComboBoxNC
    Friend WithEvents btnRightAxisLabelFont As Controls.ButtonNC
    Friend WithEvents panel3 As Controls.PanelNC
    Friend WithEvents btnRightAxisLine As Controls.SplitButton
    Friend WithEvents btnTopAxisLine As Controls.SplitButton
    Friend WithEvents panelNc34 As Controls.PanelNC
    Friend WithEvents btnRightRefLabShift As Controls.ButtonNC
    Friend WithEvents dropDownRightDecimals As Controls.ComboBoxNC
    Friend WithEvents btnRightRefLabFont As Controls.ButtonNC
    Friend WithEvents panelNc35 As Controls.PanelNC

End Class
End Namespace
