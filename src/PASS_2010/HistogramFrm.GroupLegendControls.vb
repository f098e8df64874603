' Declares the control fields of the partial HistogramFrm form class as typed WithEvents slots.
' There is no logic in this part, so the controls' creation, layout and event handling must come
' from other parts of the class.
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
Namespace PASS_2010
Partial Public NotInheritable Class HistogramFrm
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "
    'Required by the Windows Form Designer
    Friend WithEvents btnLegendTitleFontGroup As Controls.ButtonNC
    ''' <summary>
    ''' Because each field is WithEvents, assigning a different control to it moves any
    ''' Handles-bound handlers in the class from the old control to the new one.
    ''' </summary>
    Friend WithEvents textBoxLegendTitleGroup As Controls.TextBoxNC
    Friend WithEvents checkLegendTitleGroup As Controls.CheckBoxNC
    Friend WithEvents spinGLabVSpace As Controls.SpinBoxNC
    Friend WithEvents checkLegendVSpaceGroup As Controls.CheckBoxNC
    Friend WithEvents checkLegendNewColGroup As Controls.CheckBoxNC
    Friend WithEvents spinGLabelSymbolSizeI As Controls.SpinBoxNC
    Friend WithEvents checkGLabelCustomSize As Controls.CheckBoxNC
    Friend WithEvents btnGLabelShiftI As Controls.ButtonNC
    Friend WithEvents btnGLabelFontI As Controls.ButtonNC
    Friend WithEvents textBoxGLabelText As Controls.TextBoxNC
    Friend WithEvents checkGLabelCustomLabel As Controls.CheckBoxNC
    Friend WithEvents checkGLabelCustomLayout As Controls.CheckBoxNC
    Friend WithEvents checkBox74 As Controls.CheckBoxNC
    ''' <summary>
    ''' This is a stock Windows Forms CheckedListBox, so each item keeps its own check state apart
    ''' from which item is selected.
    ''' </summary>
    Friend WithEvents listBoxGroupLegend As System.Windows.Forms.CheckedListBox
    Friend WithEvents dropDownLegendDispSymGrp As Controls.ComboBoxNC
    Friend WithEvents spinGLabelSymbolSize As Controls.SpinBoxNC
    Friend WithEvents dropDownLegendUseSizeGrp As Controls.ComboBoxNC
    Friend WithEvents dropDownGLabelTextSource As Controls.ComboBoxNC
    Friend WithEvents dropDownGLabelColorSource As Controls.ComboBoxNC
    Friend WithEvents btnGLabelShift As Controls.ButtonNC
    Friend WithEvents btnGLabelFont As Controls.ButtonNC
    ''' <summary>
    ''' Friend access lets any code in the same assembly reach these controls, not only this form.
    ''' </summary>
    Friend WithEvents checkLegendShowGroups As Controls.CheckBoxNC
#End Region

End Class
End Namespace
