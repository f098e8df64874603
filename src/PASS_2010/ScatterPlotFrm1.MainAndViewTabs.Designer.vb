Namespace PASS_2010
Partial NotInheritable Class ScatterPlotFrm1
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "

    Friend WithEvents Heading As Controls.HeadingUnderline
	Friend WithEvents MainTabs As Controls.TabControlNC
	Friend WithEvents SummaryTab As System.Windows.Forms.TabPage
	Friend WithEvents DetailsTab As System.Windows.Forms.TabPage
	Friend WithEvents HeaderPanel2 As Controls.PanelNC
	Friend WithEvents FooterPanel As Controls.PanelNC
	Friend WithEvents ChartTab As System.Windows.Forms.TabPage
	Friend WithEvents LinearRadio As Controls.RadioButtonNC
	Friend WithEvents LogRadio As Controls.RadioButtonNC
	Friend WithEvents ScaleRadioX As Controls.RadioButtonNC
	Friend WithEvents RadioOption3 As Controls.RadioButtonNC
	Friend WithEvents RadioOption4 As Controls.RadioButtonNC
	Friend WithEvents RadioOption5 As Controls.RadioButtonNC
	Friend WithEvents RadioOption6 As Controls.RadioButtonNC
	Friend WithEvents RadioOption7 As Controls.RadioButtonNC
	Friend WithEvents RadioOption8 As Controls.RadioButtonNC
	Friend WithEvents RadioOption9 As Controls.RadioButtonNC
	Friend WithEvents RadioOption10 As Controls.RadioButtonNC
	Friend WithEvents RadioOption11 As Controls.RadioButtonNC
	Friend WithEvents RadioOption12 As Controls.RadioButtonNC
	Friend WithEvents RadioOption13 As Controls.RadioButtonNC
	Friend WithEvents RadioOption14 As Controls.RadioButtonNC
	Friend WithEvents RadioOption15 As Controls.RadioButtonNC
	Friend WithEvents RadioOption16 As Controls.RadioButtonNC
	Friend WithEvents RadioOption17 As Controls.RadioButtonNC
	Friend WithEvents RadioOption18 As Controls.RadioButtonNC
	Friend WithEvents RadioOption19 As Controls.RadioButtonNC
	Friend WithEvents RadioOption20 As Controls.RadioButtonNC
	Friend WithEvents PreviewShape As Microsoft.VisualBasic.PowerPacks.RectangleShape
	Friend WithEvents ChartPanel As Controls.PanelNC
	Friend IntervalSpinBox As Controls.SpinBoxNC
	Friend WithEvents ApplyButton2 As Controls.ButtonNC
	Friend WithEvents LegendPanel2 As Controls.PanelNC
	Friend WithEvents ViewTabs As Controls.TabControlNC
	Friend WithEvents AxisTab As System.Windows.Forms.TabPage
	Friend WithEvents AxisPanel As Controls.PanelNC
	Friend WithEvents GridTab As System.Windows.Forms.TabPage
	Friend WithEvents StyleTab As System.Windows.Forms.TabPage
	Friend WithEvents OptionsPanel As Controls.PanelNC
	Friend WithEvents TitlePanel As Controls.PanelNC
	Friend WithEvents ColorTab As System.Windows.Forms.TabPage
	Friend WithEvents FontTab As System.Windows.Forms.TabPage
	Friend WithEvents SeriesPanel As Controls.PanelNC
	Friend WithEvents MarkerPanel As Controls.PanelNC
	Friend WithEvents BorderPanel2 As Controls.PanelNC

#End Region
End Class
End Namespace
