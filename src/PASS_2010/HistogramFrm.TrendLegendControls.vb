' Declares the form's WithEvents control fields for the trend-line legend and label settings, with
' one part of the partial HistogramFrm class given to them.
Namespace PASS_2010
Partial Public NotInheritable Class HistogramFrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Because each field is WithEvents, assigning a new control rebinds any Handles-clause
    ''' handlers to it and detaches them from the old one; until assigned, every field here is
    ''' Nothing.
    ''' </summary>
    Friend WithEvents DropDownTLabelShowSymbols As Controls.ComboBoxNC
    Friend WithEvents TextBoxLegendSeparator As Controls.TextBoxNC
    Friend WithEvents DropDownLegendLabelOrder As Controls.ComboBoxNC
    Friend WithEvents CheckShowByGroups As Controls.CheckBoxNC
    ''' <summary>
    ''' This is the only standard WinForms control here; a CheckedListBox keeps each item's checked
    ''' state separately from its selection.
    ''' </summary>
    Friend WithEvents ListBoxTrendLines As System.Windows.Forms.CheckedListBox
    Friend WithEvents BtnLegendTitleLayoutTrend As Controls.ButtonNC
    Friend WithEvents BtnLegendTitleFontTrend As Controls.ButtonNC
    Friend WithEvents TextBoxLegendTitleTrend As Controls.TextBoxNC
    Friend WithEvents CheckLegendTitleTrend As Controls.CheckBoxNC
    Friend WithEvents SpinTLabVSpace As Controls.SpinBoxNC
    Friend WithEvents CheckLegendVSpaceTrend As Controls.CheckBoxNC
    Friend WithEvents CheckLegendNewColTrend As Controls.CheckBoxNC
    Friend WithEvents SpinTLabelLengthI As Controls.SpinBoxNC
    Friend WithEvents SpinTLabelWidthI As Controls.SpinBoxNC
    Friend WithEvents BtnTLabelShiftI As Controls.ButtonNC
    Friend WithEvents BtnTLabelFontI As Controls.ButtonNC
    Friend WithEvents ComboTrendLineLabel As Controls.ComboBoxNC
    Friend WithEvents CheckTLabelCustomLength As Controls.CheckBoxNC
    Friend WithEvents CheckTLabelCustomWidth As Controls.CheckBoxNC
    Friend WithEvents CheckTLabelCustomLayout As Controls.CheckBoxNC
    Friend WithEvents CheckTLabelCustomFont As Controls.CheckBoxNC
    Friend WithEvents SpinTLabelWidth As Controls.SpinBoxNC
    Friend WithEvents SpinTLabelLength As Controls.SpinBoxNC
    ''' <summary>
    ''' Friend access lets any code in the same assembly reach these controls, not only this form.
    ''' </summary>
    Friend WithEvents DropDownTLabelWidthSource As Controls.ComboBoxNC

End Class
End Namespace
