Namespace PASS_2010
Partial Class ScatterPlotFrm1
    Inherits System.Windows.Forms.Form

    Friend WithEvents labelNc20 As Controls.LabelNC
    Friend WithEvents labelNc21 As Controls.LabelNC
    Friend WithEvents panelNc43 As Controls.PanelNC
    Friend WithEvents btnNumberMinorTicksY As Controls.ButtonNC
    Friend WithEvents headingUnderline20 As Controls.HeadingUnderline
    Friend WithEvents label26 As Controls.LabelNC
    Friend WithEvents headingLine1 As Controls.HeadingLine
    Friend WithEvents panel17 As Controls.PanelNC
    Friend WithEvents headingUnderline16 As Controls.HeadingUnderline
    Friend WithEvents panel20 As Controls.PanelNC
    Friend WithEvents headingUnderline24 As Controls.HeadingUnderline
    Friend WithEvents panel18 As Controls.PanelNC
    Friend WithEvents headingUnderline23 As Controls.HeadingUnderline
    Friend WithEvents btnLegendOrderDown As Controls.ButtonNC
    Friend WithEvents btnLegendOrderUp As Controls.ButtonNC
    Friend WithEvents label107 As Controls.LabelNC
    Friend WithEvents btnLegendEntryOrderDown As Controls.ButtonNC
    Friend WithEvents btnLegendEntryOrderUp As Controls.ButtonNC
    Friend WithEvents listBoxLegendEntryOrder As Controls.ListBoxNC
    Friend WithEvents btnDeleteLine As Controls.ButtonNC
    Friend WithEvents btnDeleteSymbol As Controls.ButtonNC
    Friend WithEvents btnDeleteComment As Controls.ButtonNC
    Friend WithEvents panelNc66 As Controls.PanelNC
    Friend WithEvents btnPaintDown As Controls.ButtonNC
    Friend WithEvents btnPaintUp As Controls.ButtonNC
    Friend WithEvents listBoxDrawOrder As Controls.ListBoxNC
    Friend WithEvents label111 As Controls.LabelNC
    Friend WithEvents headingLine4 As Controls.HeadingLine
    Friend WithEvents shapeContainer2 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents btnPaintLast As Controls.ButtonNC
    Friend WithEvents btnPaintFirst As Controls.ButtonNC
    Friend WithEvents label108 As Controls.LabelNC
    Friend WithEvents comboXAxisMax As Controls.ComboBoxNC
    Friend WithEvents comboXAxisMin As Controls.ComboBoxNC
    Friend WithEvents comboYAxisMax As Controls.ComboBoxNC
    Friend WithEvents comboYAxisMin As Controls.ComboBoxNC
    Friend WithEvents comboXLineMax As Controls.ComboBoxNC
    Friend WithEvents comboXLineMin As Controls.ComboBoxNC
    Friend WithEvents comboYLineMax As Controls.ComboBoxNC
    Friend WithEvents comboYLineMin As Controls.ComboBoxNC
    Friend WithEvents comboYCrossesXLeft As Controls.ComboBoxNC
    Friend WithEvents comboYCrossesXRight As Controls.ComboBoxNC
    Friend WithEvents comboXCrossesYTop As Controls.ComboBoxNC
    Friend WithEvents comboXCrossesYBottom As Controls.ComboBoxNC
    Friend WithEvents comboXGrid2 As Controls.ComboBoxNC
    Friend WithEvents comboYGrid2 As Controls.ComboBoxNC
End Class
End Namespace
