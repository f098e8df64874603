Namespace PASS_2010
Partial Class ScatterPlotFrm1
    Inherits System.Windows.Forms.Form

    Friend WithEvents comboTitleTop2 As Controls.ComboBoxNC
    Friend WithEvents checkTitleBottom2 As Controls.CheckBoxNC
    Friend WithEvents checkTitleBottom1 As Controls.CheckBoxNC
    Friend WithEvents comboTitleTop1 As Controls.ComboBoxNC
    Friend WithEvents btnTitleBottom1Font As Controls.ButtonNC
    Friend WithEvents btnInteriorFill As Controls.SplitButton
    Friend WithEvents btnBackgroundFill As Controls.SplitButton
    Friend WithEvents checkBoxPlotHort As Controls.CheckBoxNC
    Friend WithEvents checkBoxPlotVert As Controls.CheckBoxNC
    Friend WithEvents checkMajorGridX As Controls.CheckBoxNC
    Friend WithEvents checkMinorGridX As Controls.CheckBoxNC
    Friend WithEvents checkLine1Hort As Controls.CheckBoxNC
    Friend WithEvents checkLine2Vert As Controls.CheckBoxNC
    Friend WithEvents checkMajorGridY As Controls.CheckBoxNC
    Friend WithEvents checkLine1Vert As Controls.CheckBoxNC
    Friend WithEvents checkMinorGridY As Controls.CheckBoxNC
    Friend WithEvents checkLine2Hort As Controls.CheckBoxNC
    Friend WithEvents checkDataBarsLeft As Controls.CheckBoxNC
    Friend WithEvents checkDataBarsRight As Controls.CheckBoxNC
    Friend WithEvents checkDataBarsTop As Controls.CheckBoxNC
    Friend WithEvents checkDataBarsBottom As Controls.CheckBoxNC
    Friend WithEvents checkDataTicksLeft As Controls.CheckBoxNC
    Friend WithEvents checkDataLinesLeft As Controls.CheckBoxNC
    Friend WithEvents checkDataLinesTop As Controls.CheckBoxNC
    Friend WithEvents checkDotPlotHort As Controls.CheckBoxNC
    Friend WithEvents checkDotPlotVert As Controls.CheckBoxNC
    Friend WithEvents checkHMean As Controls.CheckBoxNC
    Friend WithEvents checkVMean As Controls.CheckBoxNC
    Friend WithEvents btnSym2 As Controls.SplitButton
    Friend WithEvents btnSym1 As Controls.SplitButton
    Friend WithEvents btnSym10 As Controls.SplitButton
    Friend WithEvents btnSym9 As Controls.SplitButton
    Friend WithEvents btnSym8 As Controls.SplitButton
    Friend WithEvents btnSym7 As Controls.SplitButton
    Friend WithEvents btnSym6 As Controls.SplitButton
    Friend WithEvents btnSym5 As Controls.SplitButton
    Friend WithEvents btnSym4 As Controls.SplitButton
    Friend WithEvents btnSym3 As Controls.SplitButton
    Friend WithEvents btnSym20 As Controls.SplitButton
End Class
End Namespace
