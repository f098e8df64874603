Namespace PASS_2010
Partial Class ScatterPlotFrm1
    Inherits System.Windows.Forms.Form

    Friend WithEvents btnDTraceHort As Global.Controls.ButtonNC
    Friend WithEvents btnDTraceVert As Global.Controls.ButtonNC
    Friend WithEvents checkDTraceVert As Global.Controls.CheckBoxNC
    Friend WithEvents checkDTraceHort As Global.Controls.CheckBoxNC
    Friend WithEvents btnOrderDownVert As Global.Controls.ButtonNC
    Friend WithEvents btnOrderUpVert As Global.Controls.ButtonNC
    Friend WithEvents listBoxBorderOrderVert As Global.Controls.ListBoxNC
    Friend WithEvents btnOrderDownHort As Global.Controls.ButtonNC
    Friend WithEvents btnOrderUpHort As Global.Controls.ButtonNC
    Friend WithEvents listBoxBorderOrderHort As Global.Controls.ListBoxNC
    Friend WithEvents btnPetalLine As Global.Controls.SplitButton
    Friend WithEvents spinSunXBins As Global.Controls.SpinBoxNC
    Friend WithEvents spinSunYBins As Global.Controls.SpinBoxNC
    Friend WithEvents spinSunMaxPetals As Global.Controls.SpinBoxNC
    Friend WithEvents spinSunZBins As Global.Controls.SpinBoxNC
    Friend WithEvents checkShowSymbols As Global.Controls.CheckBoxNC
End Class
End Namespace
