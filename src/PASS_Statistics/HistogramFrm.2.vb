Namespace PASS_Statistics
Partial Public NotInheritable Class HistogramFrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Because these fields are declared WithEvents, any Handles clause on them stays bound to
    ''' whatever control the field holds. Assigning a new control to a field moves those handlers to
    ''' the new control and detaches them from the old one.
    ''' </summary>
    Friend WithEvents PanelNc100 As Controls.PanelNC
    Friend WithEvents DropDownTLabelShowSymbols As Controls.ComboBoxNC
    Friend WithEvents Label225 As Controls.LabelNC
    Friend WithEvents TextBoxLegendSeparator As Controls.TextBoxNC
    Friend WithEvents Label223 As Controls.LabelNC
    Friend WithEvents DropDownLegendLabelOrder As Controls.ComboBoxNC
    Friend WithEvents Label204 As Controls.LabelNC
    Friend WithEvents CheckShowByGroups As Controls.CheckBoxNC
    ''' <summary>
    ''' This is the stock Windows Forms CheckedListBox rather than one of the NC controls. Its
    ''' checked items (CheckedItems) are tracked separately from its selection (SelectedItem), so
    ''' read the one the setting needs.
    ''' </summary>
    Friend WithEvents ListBoxTrendLines As System.Windows.Forms.CheckedListBox
    Friend WithEvents PanelNc91 As Controls.PanelNC
    Friend WithEvents PanelNc114 As Controls.PanelNC
    Friend WithEvents BtnLegendTitleLayoutTrend As Controls.ButtonNC
    Friend WithEvents BtnLegendTitleFontTrend As Controls.ButtonNC
    Friend WithEvents TextBoxLegendTitleTrend As Controls.TextBoxNC
    Friend WithEvents CheckLegendTitleTrend As Controls.CheckBoxNC
    Friend WithEvents PanelNc142 As Controls.PanelNC
    Friend WithEvents SpinTLabVSpace As Controls.SpinBoxNC
    Friend WithEvents CheckLegendVSpaceTrend As Controls.CheckBoxNC
    Friend WithEvents CheckLegendNewColTrend As Controls.CheckBoxNC
    Friend WithEvents PanelNc90 As Controls.PanelNC
    Friend WithEvents SpinTLabelLengthI As Controls.SpinBoxNC
    Friend WithEvents PanelNc89 As Controls.PanelNC
    Friend WithEvents SpinTLabelWidthI As Controls.SpinBoxNC
    Friend WithEvents PanelNc88 As Controls.PanelNC
    Friend WithEvents BtnTLabelShiftI As Controls.ButtonNC
    Friend WithEvents PanelNc87 As Controls.PanelNC
    Friend WithEvents BtnTLabelFontI As Controls.ButtonNC
    Friend WithEvents ComboTrendLineLabel As Controls.ComboBoxNC
    Friend WithEvents Label185 As Controls.LabelNC
    Friend WithEvents CheckTLabelCustomLength As Controls.CheckBoxNC
    Friend WithEvents CheckTLabelCustomWidth As Controls.CheckBoxNC
    Friend WithEvents CheckTLabelCustomLayout As Controls.CheckBoxNC
    Friend WithEvents CheckTLabelCustomFont As Controls.CheckBoxNC
    Friend WithEvents HeadingUnderline52 As Controls.HeadingUnderline
    Friend WithEvents PanelNc76 As Controls.PanelNC
    Friend WithEvents SpinTLabelWidth As Controls.SpinBoxNC
    Friend WithEvents Label187 As Controls.LabelNC
    Friend WithEvents SpinTLabelLength As Controls.SpinBoxNC
    Friend WithEvents Label178 As Controls.LabelNC
    Friend WithEvents LabelNc40 As Controls.LabelNC
    Friend WithEvents DropDownTLabelWidthSource As Controls.ComboBoxNC
    Friend WithEvents HeadingUnderline56 As Controls.HeadingUnderline
    Friend WithEvents Label191 As Controls.LabelNC
    Friend WithEvents DropDownTLabelColorSource As Controls.ComboBoxNC

End Class
End Namespace
