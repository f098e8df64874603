Namespace PASS_2010
Partial Class PanelFrm
    Inherits System.Windows.Forms.Form

    Public WithEvents P_056_PropsTwoGSTNonZeroSimRatios As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_057_PropsTwoGSTNonZeroSimORs As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_058_SurvLogrankGroupSeqSimHR As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_059_SurvLogrankGroupSeqSimMedian As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_060_SurvLogrankGroupSeqSimProp As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_061_SurvLogrankGroupSeqSimMortality As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuQc As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_063_QCMeans As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_064_QCVar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents openTemplateButton As Global.Controls.ButtonOrange
    Public WithEvents Menu_Procedures As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents panel_SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents labelBase As Global.Controls.LabelNC
    Friend WithEvents textBoxBase As Global.Controls.TextBoxNC
    Friend WithEvents comboBoxBase As Global.Controls.ComboBoxNC
    Friend WithEvents buttonBase As Global.Controls.ButtonNC
    Friend WithEvents listBoxBase As Global.Controls.ListBoxNC
    Friend WithEvents checkBoxBase As Global.Controls.CheckBoxNC
    Friend WithEvents panelCurvedNc1 As Global.Controls.PanelCurvedNC
    Friend WithEvents panelTopLabel1 As Global.Controls.LabelNC
    Public WithEvents RichTextBox_Notes As System.Windows.Forms.RichTextBox
    Friend WithEvents addToFavoritesButton As Global.Controls.ButtonOrange
    Friend WithEvents panelProcTabs As Global.Controls.PanelNC
    Friend WithEvents tabButtonBackBase As Global.Controls.PanelCurvedNC
    Friend WithEvents tabButtonBase As Global.Controls.ButtonNC
    Friend WithEvents panelTabControlBack As Global.Controls.PanelNC
    Friend WithEvents panelTabSectionBack As Global.Controls.PanelNC
    Friend WithEvents panelCurvedTabsLightGrayBack As Global.Controls.PanelCurvedNC
    Friend WithEvents panelLeftBottom As Global.Controls.PanelNC
    Friend WithEvents panelNc14 As Global.Controls.PanelNC
    Friend WithEvents panelTabSpacerSilverBase As Global.Controls.PanelNC
    Friend WithEvents panelNc4 As Global.Controls.PanelNC
    Friend WithEvents panelNc2 As Global.Controls.PanelNC
    Friend WithEvents panelCurvedNc5 As Global.Controls.PanelCurvedNC
    Friend WithEvents panelWingLineCover As Global.Controls.PanelNC
    Friend WithEvents panelNotesBack As Global.Controls.PanelCurvedNC
    Friend WithEvents panelCurvedNc6 As Global.Controls.PanelCurvedNC
    Friend WithEvents panelCurvedNc7 As Global.Controls.PanelCurvedNC
    Friend WithEvents panelNc5 As Global.Controls.PanelNC
    Friend WithEvents procPanelBack As Global.Controls.PanelNC
    Friend WithEvents pictureBoxBase As Global.Controls.PictureBoxNC
    Friend WithEvents panelSpacerWhiteBase As Global.Controls.PanelNC
    Friend WithEvents guideMeLabel As Global.Controls.LabelNC
    Friend WithEvents tableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents runButtonPanel As Global.Controls.PanelNC
End Class
End Namespace
