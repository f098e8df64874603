Namespace PASS_2010
Partial Public NotInheritable Class ScatterPlotFrm1
    Inherits System.Windows.Forms.Form

    Friend ScatterPanel As Controls.PanelNC
    Friend WithEvents PrimaryButton As Controls.ButtonNC
    Friend WithEvents TitleLabel As Controls.LabelNC
    Friend WithEvents ChartTypeBox As Controls.ComboBoxNC
    Friend WithEvents SaveButton As Controls.ButtonNC
    Friend WithEvents ExportButton As Controls.ButtonNC
    Friend WithEvents ApplyButton As Controls.ButtonNC
    Friend WithEvents CloseButton As Controls.ButtonNC
    Friend WithEvents HelpButton As Controls.ButtonNC
    Friend XAxisBox As Controls.ComboBoxNC
    Friend WithEvents ClearButton As Controls.ButtonNC
    Friend WithEvents YAxisBox As Controls.ButtonNC
    Friend SeriesBox As Controls.ComboBoxNC
    Friend WithEvents RefreshButton As Controls.ButtonNC
    Friend GridCheckBox As Controls.CheckBoxNC
    Friend LegendCheckBox As Controls.CheckBoxNC
    Friend WithEvents ZoomButton As Controls.ButtonNC
    Friend ColorBox As Controls.ComboBoxNC
    Friend WithEvents PrintButton As Controls.ButtonNC
    Friend WithEvents UndoButton As Controls.ButtonNC
    Friend MarkerBox As Controls.ComboBoxNC
    Friend WithEvents NextButton As Controls.ButtonNC
    Friend TrendCheckBox As Controls.CheckBoxNC
    Friend LabelCheckBox As Controls.CheckBoxNC
    Friend WithEvents ContentPanel As Controls.PanelNC
    Friend WithEvents TopUnderline As Controls.HeadingUnderline
    Friend WithEvents AxisLabel As Controls.LabelNC
    Friend WithEvents MinLabel As Controls.LabelNC
    Friend WithEvents MaxLabel As Controls.LabelNC
    Friend XMinSpinBox As Controls.SpinBoxNC
    Friend XMaxSpinBox As Controls.SpinBoxNC
    Friend YMinSpinBox As Controls.SpinBoxNC
    Friend YMaxSpinBox As Controls.SpinBoxNC
    Friend WithEvents OrangeButton2 As Controls.ButtonOrange
    Friend WithEvents PlotTab As System.Windows.Forms.TabPage
    Friend WithEvents HeaderPanel As Controls.PanelNC
    Friend WithEvents BorderPanel As Controls.PanelBlueBorder
    Friend WithEvents FooterPanel2 As Controls.PanelNC
    Friend WithEvents BottomUnderline As Controls.HeadingUnderline
    Friend WithEvents TitleCaption As Controls.LabelNC
    Friend WithEvents SubtitleLabel As Controls.LabelNC
    Friend WithEvents NoteLabel As Controls.LabelNC
    Friend WithEvents UnitLabel As Controls.LabelNC
    Friend WithEvents SidePanel As Controls.PanelNC

End Class
End Namespace
