Imports Controls

Namespace PASS_2010

    Partial Public NotInheritable Class HistogramFrm
        Inherits System.Windows.Forms.Form

        Friend WithEvents headingUnderline9 As HeadingUnderline
        Friend WithEvents checkExYIntsOnly As CheckBoxNC
        Friend WithEvents comboExYMin As ComboBoxNC
        Friend WithEvents labelNc60 As LabelNC
        Friend WithEvents comboExYMax As ComboBoxNC
        Friend WithEvents labelNc35 As LabelNC
        Friend WithEvents labelNc52 As LabelNC
        Friend WithEvents comboExXMax As ComboBoxNC
        Friend WithEvents comboExXMin As ComboBoxNC
        Friend WithEvents labelNc36 As LabelNC
        Friend WithEvents panel7 As PanelNC
        Friend WithEvents labelNc32 As LabelNC
        Friend WithEvents spinExNumPoints As SpinBoxNC
        Friend WithEvents spinExNumGroups As SpinBoxNC
        Friend WithEvents headingUnderline50 As HeadingUnderline
        Friend WithEvents label169 As LabelNC
        Friend WithEvents tabPage14b As System.Windows.Forms.TabPage
        Friend WithEvents tabPanel14 As PanelLabelTop
        Friend WithEvents tabPage16b As System.Windows.Forms.TabPage
        Friend WithEvents tabPanel16 As PanelLabelTop
        Friend WithEvents splitContainer3 As System.Windows.Forms.SplitContainer
        Friend WithEvents panelBlueBorder4 As PanelBlueBorder
        Friend WithEvents panelNc104 As PanelNC
        Friend WithEvents panelBlueBorder6 As PanelBlueBorder
        Friend WithEvents panelPicBox As PanelNC
        Friend WithEvents picBox As PictureBoxNC
        Friend WithEvents panelNc105 As PanelNC
        Friend WithEvents checkExActualSize As CheckBoxNC
        Friend WithEvents panelBlueBorder3 As PanelBlueBorder
        Friend WithEvents panelNc108 As PanelNC
        Friend WithEvents panelCurvedExHide As PanelCurvedNC
        Friend WithEvents tableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
        Friend WithEvents btnExDetach As ButtonOrange
        Friend WithEvents btnExHide As ButtonNC
        Friend WithEvents panelButtons As PanelNC
        Friend WithEvents btnCancel As ButtonNC
        Friend WithEvents btnOk As ButtonNC
    End Class

End Namespace
