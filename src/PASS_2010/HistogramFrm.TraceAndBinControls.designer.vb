Namespace PASS_2010
Partial Class HistogramFrm
	Inherits System.Windows.Forms.Form

	Friend WithEvents panelNc30 As Controls.PanelNC
	Friend WithEvents panelNc33 As Controls.PanelNC
	Friend WithEvents btnFreqPolyFill As Controls.SplitButton
	Friend WithEvents labelNc24 As Controls.LabelNC
	Friend WithEvents spinFreqPolyTransparency As Controls.SpinBoxNC
	Friend WithEvents checkFreqPolyFill As Controls.CheckBoxNC
	Friend WithEvents panelNc41 As Controls.PanelNC
	Friend WithEvents btnFreqPolyLine As Controls.SplitButton
	Friend WithEvents checkFreqPolyLine As Controls.CheckBoxNC
	Friend WithEvents panelNc73 As Controls.PanelNC
	Friend WithEvents btnMeanLine As Controls.SplitButton
	Friend WithEvents checkMeanLine As Controls.CheckBoxNC
	Friend WithEvents spinNormalNumPoints As Controls.SpinBoxNC
	Friend WithEvents labelNc51 As Controls.LabelNC
	Friend WithEvents spinDTraceNumPoints As Controls.SpinBoxNC
	Friend WithEvents labelNc53 As Controls.LabelNC
	Friend WithEvents labelNc57 As Controls.LabelNC
	Friend WithEvents spinDTracePcntData As Controls.SpinBoxNC
	Friend WithEvents checkInteriorLines As Controls.CheckBoxNC
	Friend WithEvents labelNc37 As Controls.LabelNC
	Friend WithEvents spinMaxUniques As Controls.SpinBoxNC
	Friend WithEvents panelNc57 As Controls.PanelNC
	Friend WithEvents labelNc55 As Controls.LabelNC
	Friend WithEvents labelNc59 As Controls.LabelNC
	Friend WithEvents textBoxBinNumMin As Controls.TextBoxNC
	Friend WithEvents textBoxBinNumMax As Controls.TextBoxNC
	Friend WithEvents dropDownBinIntervalType As Controls.ComboBoxNC
	Friend WithEvents spinBinCount As Controls.SpinBoxNC
	Friend WithEvents comboBinInterval As Controls.ComboBoxNC
	Friend WithEvents radioBinAuto As Controls.RadioButtonNC
	Friend WithEvents radioBinInterval As Controls.RadioButtonNC
	Friend WithEvents radioBinCount As Controls.RadioButtonNC
	Friend WithEvents panelNc59 As Controls.PanelNC
	Friend WithEvents panelNc82 As Controls.PanelNC
	Friend WithEvents labelNc62 As Controls.LabelNC
	Friend WithEvents textBoxBinIntMin As Controls.TextBoxNC
	Friend WithEvents checkCumulativeScale As Controls.CheckBoxNC
	Friend WithEvents btnDetach As Controls.ButtonNC
	Friend WithEvents labelNc63 As Controls.LabelNC
	Friend WithEvents dropDownShowLegend As Controls.ComboBoxNC
	Friend WithEvents panelNc98 As Controls.PanelNC
	Friend WithEvents menuStrip1 As System.Windows.Forms.MenuStrip
End Class
End Namespace
