Namespace PASS_2010
Partial Class ScatterPlotFrm1
    Inherits System.Windows.Forms.Form


    Friend WithEvents btnSym19 As Global.Controls.SplitButton
    Friend WithEvents btnSym18 As Global.Controls.SplitButton
    Friend WithEvents btnSym17 As Global.Controls.SplitButton
    Friend WithEvents btnSym16 As Global.Controls.SplitButton
    Friend WithEvents btnSym15 As Global.Controls.SplitButton
    Friend WithEvents btnSym14 As Global.Controls.SplitButton
    Friend WithEvents btnSym13 As Global.Controls.SplitButton
    Friend WithEvents btnSym12 As Global.Controls.SplitButton
    Friend WithEvents btnSym11 As Global.Controls.SplitButton
    Friend WithEvents panel49 As Global.Controls.PanelNC
    Friend WithEvents panel48 As Global.Controls.PanelNC
    Friend WithEvents panel47 As Global.Controls.PanelNC
    Friend WithEvents panel46 As Global.Controls.PanelNC
    Friend WithEvents panel45 As Global.Controls.PanelNC
    Friend WithEvents panel44 As Global.Controls.PanelNC
    Friend WithEvents panel43 As Global.Controls.PanelNC
    Friend WithEvents panel42 As Global.Controls.PanelNC
    Friend WithEvents panel41 As Global.Controls.PanelNC
    Friend WithEvents panel40 As Global.Controls.PanelNC
    Friend WithEvents panel38 As Global.Controls.PanelNC
    Friend WithEvents checkDataLinesRight As Global.Controls.CheckBoxNC
    Friend WithEvents checkDataLinesBottom As Global.Controls.CheckBoxNC
    Friend WithEvents panelNc7 As Global.Controls.PanelNC
    Friend WithEvents btnLeftAxisLabelFont As Global.Controls.ButtonNC
    Friend WithEvents comboLeftLabel As Global.Controls.ComboBoxNC
    Friend WithEvents btnTopAxisLabelFont As Global.Controls.ButtonNC
    Friend WithEvents comboTopLabel As Global.Controls.ComboBoxNC
    Friend WithEvents checkBottomLabel As Global.Controls.CheckBoxNC
    Friend WithEvents checkRightLabel As Global.Controls.CheckBoxNC
    Friend WithEvents checkLeftLabel As Global.Controls.CheckBoxNC
    Friend WithEvents panel50 As Global.Controls.PanelNC
    Friend WithEvents checkRightLine As Global.Controls.CheckBoxNC
    Friend WithEvents checkLeftLine As Global.Controls.CheckBoxNC
    Friend WithEvents btnTopMinorTick As Global.Controls.ButtonNC
    Friend WithEvents btnTopMajorTick As Global.Controls.ButtonNC
    Friend WithEvents btnLeftMajorTick As Global.Controls.ButtonNC
    Friend WithEvents btnLeftMinorTick As Global.Controls.ButtonNC
    Friend WithEvents dropDownLeftDecimals As Global.Controls.ComboBoxNC
    Friend WithEvents btnLeftRefLabFont As Global.Controls.ButtonNC
    Friend WithEvents dropDownBottomDecimals As Global.Controls.ComboBoxNC
    Friend WithEvents btnBottomRefLabFont As Global.Controls.ButtonNC
    Friend WithEvents btnDataTicksTop As Global.Controls.ButtonNC
    Friend WithEvents checkDataTicksTop As Global.Controls.CheckBoxNC
    Friend WithEvents btnDataTicksLeft As Global.Controls.ButtonNC
    Friend WithEvents checkDataTicksRight As Global.Controls.CheckBoxNC

End Class
End Namespace
