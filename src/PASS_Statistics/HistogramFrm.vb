Imports System.Math
Imports Controls.InputPanelCode
Imports Controls.HTMLOutput
Imports Controls.ReportCode
Imports Controls.DatumUnitCode
Imports System.Drawing.Drawing2D
Imports Controls.RowPointerCode
Imports Controls.MiscCalculations
Imports Controls.StringRoutines
Imports Controls.ListDataCode
Imports Controls.PrintingCode
Namespace PASS_Statistics
Partial Public NotInheritable Class HistogramFrm
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "
    'Required by the Windows Form Designer
    Friend WithEvents btnLegendTitleFontGroup As Controls.ButtonNC
    ''' <summary>
    ''' The Windows Forms Designer rewrites this region, so hand edits here can be lost the next
    ''' time the form is saved in the designer. WithEvents lets Handles clauses in this class bind
    ''' to these fields; assigning another control to a field moves those handlers to it, and
    ''' setting it to Nothing detaches them.
    ''' </summary>
    Friend WithEvents textBoxLegendTitleGroup As Controls.TextBoxNC
    Friend WithEvents checkLegendTitleGroup As Controls.CheckBoxNC
    Friend WithEvents panelNc141 As Controls.PanelNC
    Friend WithEvents spinGLabVSpace As Controls.SpinBoxNC
    Friend WithEvents checkLegendVSpaceGroup As Controls.CheckBoxNC
    Friend WithEvents checkLegendNewColGroup As Controls.CheckBoxNC
    Friend WithEvents panelNc137 As Controls.PanelNC
    Friend WithEvents spinGLabelSymbolSizeI As Controls.SpinBoxNC
    Friend WithEvents label176 As Controls.LabelNC
    Friend WithEvents checkGLabelCustomSize As Controls.CheckBoxNC
    Friend WithEvents panelNc86 As Controls.PanelNC
    Friend WithEvents btnGLabelShiftI As Controls.ButtonNC
    Friend WithEvents panelNc85 As Controls.PanelNC
    Friend WithEvents btnGLabelFontI As Controls.ButtonNC
    Friend WithEvents panelNc84 As Controls.PanelNC
    Friend WithEvents textBoxGLabelText As Controls.TextBoxNC
    Friend WithEvents checkGLabelCustomLabel As Controls.CheckBoxNC
    Friend WithEvents checkGLabelCustomLayout As Controls.CheckBoxNC
    Friend WithEvents checkBox74 As Controls.CheckBoxNC
    Friend WithEvents headingUnderline54 As Controls.HeadingUnderline
    ''' <summary>
    ''' A CheckedListBox keeps a check state for each item, read through CheckedItems or
    ''' GetItemChecked rather than a single Checked value.
    ''' </summary>
    Friend WithEvents listBoxGroupLegend As System.Windows.Forms.CheckedListBox
    Friend WithEvents label179 As Controls.LabelNC
    Friend WithEvents dropDownLegendDispSymGrp As Controls.ComboBoxNC
    Friend WithEvents labelNc65 As Controls.LabelNC
    Friend WithEvents label180 As Controls.LabelNC
    Friend WithEvents spinGLabelSymbolSize As Controls.SpinBoxNC
    Friend WithEvents dropDownLegendUseSizeGrp As Controls.ComboBoxNC
    Friend WithEvents labelNc41 As Controls.LabelNC
    Friend WithEvents headingUnderline39 As Controls.HeadingUnderline
    Friend WithEvents panelNc72 As Controls.PanelNC
    Friend WithEvents labelNc28 As Controls.LabelNC
    Friend WithEvents dropDownGLabelTextSource As Controls.ComboBoxNC
    Friend WithEvents label173 As Controls.LabelNC
    Friend WithEvents dropDownGLabelColorSource As Controls.ComboBoxNC
    Friend WithEvents btnGLabelShift As Controls.ButtonNC
    Friend WithEvents btnGLabelFont As Controls.ButtonNC
    Friend WithEvents checkLegendShowGroups As Controls.CheckBoxNC
    Friend WithEvents headingUnderline38 As Controls.HeadingUnderline
    Friend WithEvents tabPage9 As System.Windows.Forms.TabPage
    Friend WithEvents panelNc75 As Controls.PanelNC
    Friend WithEvents panelNc13 As Controls.PanelNC
    Friend WithEvents panelNc97 As Controls.PanelNC
#End Region

End Class
End Namespace
