Namespace PASS_2010
Partial Class HistogramFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents headingUnderline5 As Global.Controls.HeadingUnderline
    Friend WithEvents label104 As Global.Controls.LabelNC
    Friend WithEvents labelNc31 As Global.Controls.LabelNC
    Friend WithEvents labelNc30 As Global.Controls.LabelNC
    Friend WithEvents tabPage13 As System.Windows.Forms.TabPage
    Friend WithEvents tabPanel13 As Global.Controls.PanelLabelTop
    Friend WithEvents panelNc43 As Global.Controls.PanelNC
    Friend WithEvents panelNc36 As Global.Controls.PanelNC
    Friend WithEvents btnRightMinorTick As Global.Controls.ButtonNC
    Friend WithEvents btnNumberMinorTicksY As Global.Controls.ButtonNC
    Friend WithEvents headingUnderline20 As Global.Controls.HeadingUnderline
    Friend WithEvents checkMinorTicksRight As Global.Controls.CheckBoxNC
    Friend WithEvents panelNc25 As Global.Controls.PanelNC
    Friend WithEvents btnLeftMinorTick As Global.Controls.ButtonNC
    Friend WithEvents checkMinorTicksLeft As Global.Controls.CheckBoxNC
    Friend WithEvents panelNc40 As Global.Controls.PanelNC
    Friend WithEvents btnNumberMajorTicksY As Global.Controls.ButtonNC
    Friend WithEvents panelNc19 As Global.Controls.PanelNC
    Friend WithEvents btnLeftRefLabShift As Global.Controls.ButtonNC
    Friend WithEvents label109 As Global.Controls.LabelNC
    Friend WithEvents dropDownLeftDecimals As Global.Controls.ComboBoxNC
    Friend WithEvents btnLeftRefLabFont As Global.Controls.ButtonNC
    Friend WithEvents checkMajorTicksRight As Global.Controls.CheckBoxNC
    Friend WithEvents checkTickLabelsLeft As Global.Controls.CheckBoxNC
    Friend WithEvents panelNc26 As Global.Controls.PanelNC
    Friend WithEvents btnRightMajorTick As Global.Controls.ButtonNC
    Friend WithEvents panelNc34 As Global.Controls.PanelNC
    Friend WithEvents label26 As Global.Controls.LabelNC
    Friend WithEvents btnRightRefLabShift As Global.Controls.ButtonNC
    Friend WithEvents dropDownRightDecimals As Global.Controls.ComboBoxNC
    Friend WithEvents btnRightRefLabFont As Global.Controls.ButtonNC
    Friend WithEvents headingUnderline17 As Global.Controls.HeadingUnderline
    Friend WithEvents checkMajorTicksLeft As Global.Controls.CheckBoxNC
    Friend WithEvents checkTickLabelsRight As Global.Controls.CheckBoxNC
    Friend WithEvents panelNc14 As Global.Controls.PanelNC
    Friend WithEvents btnLeftMajorTick As Global.Controls.ButtonNC
    Friend WithEvents panelNc48 As Global.Controls.PanelNC
    Friend WithEvents comboYLineMax As Global.Controls.ComboBoxNC
    Friend WithEvents labelNc20 As Global.Controls.LabelNC
    Friend WithEvents comboYLineMin As Global.Controls.ComboBoxNC
    Friend WithEvents labelNc10 As Global.Controls.LabelNC
    Friend WithEvents headingUnderline22 As Global.Controls.HeadingUnderline
    Friend WithEvents labelNc34 As Global.Controls.LabelNC
    Friend WithEvents checkLeftLine As Global.Controls.CheckBoxNC
    Friend WithEvents panel50 As Global.Controls.PanelNC
End Class
End Namespace
