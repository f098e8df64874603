' Declares, as part of the ScatterPlotFrm1 form, the per-axis scale controls: three tab pages,
' buttons for tick counts and axis extension, and combo boxes for scale, log base and log format
' on X and Y.
Namespace PASS_2010
Partial Public NotInheritable Class ScatterPlotFrm1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets methods with Handles clauses on these fields receive the controls' events.
    ''' </summary>
    Friend WithEvents tabPage1b As System.Windows.Forms.TabPage
    Friend WithEvents tabPage2b As System.Windows.Forms.TabPage
    Friend WithEvents tabPage7b As System.Windows.Forms.TabPage
    Friend WithEvents btnNumberMajorTicksX As Controls.ButtonNC
    Friend WithEvents btnNumberMajorTicksY As Controls.ButtonNC
    Friend WithEvents btnExtendYAxis As Controls.ButtonNC
    Friend WithEvents btnExtendXAxis As Controls.ButtonNC
    ''' <summary>
    ''' Only X has a minor-tick button here; Y has none.
    ''' </summary>
    Friend WithEvents btnNumberMinorTicksX As Controls.ButtonNC
    Friend WithEvents dropDownScaleX As Controls.ComboBoxNC
    Friend WithEvents dropDownLogBaseX As Controls.ComboBoxNC
    Friend WithEvents dropDownLogFormatX As Controls.ComboBoxNC
    Friend WithEvents dropDownScaleY As Controls.ComboBoxNC
    Friend WithEvents dropDownLogBaseY As Controls.ComboBoxNC
    Friend WithEvents dropDownLogFormatY As Controls.ComboBoxNC
End Class

End Namespace
