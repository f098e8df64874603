Namespace PASS_Statistics
Partial Class BorderBoxFrm
    Inherits System.Windows.Forms.Form


    Friend WithEvents Label5 As Controls.LabelNC
    Friend WithEvents Label6 As Controls.LabelNC
    Friend WithEvents Btn_OutlierColorSev As Controls.SplitButton
    Friend WithEvents Spin_OutlierTransparencySev As Controls.SpinBoxNC
    Friend WithEvents PanelNC9 As Controls.PanelNC
    Friend WithEvents Spin_MarginBetween As Controls.SpinBoxNC
    Friend WithEvents Label11 As Controls.LabelNC
    Friend WithEvents PanelNC10 As Controls.PanelNC
    Friend WithEvents Label12 As Controls.LabelNC
    Friend WithEvents HeadingUnderline2 As Controls.HeadingUnderline
    Friend WithEvents PanelNC11 As Controls.PanelNC
    Friend WithEvents PanelNC12 As Controls.PanelNC
    Friend WithEvents Btn_PlotFill As Controls.SplitButton
    Friend WithEvents Label13 As Controls.LabelNC
    Friend WithEvents Spin_PlotFillTransparency As Controls.SpinBoxNC
    Friend WithEvents Check_PlotFill As Controls.CheckBoxNC
    Friend WithEvents PanelNC13 As Controls.PanelNC
    Friend WithEvents Btn_PlotFrame As Controls.SplitButton
    Friend WithEvents Check_PlotFrame As Controls.CheckBoxNC
    Friend WithEvents HeadingUnderline4 As Controls.HeadingUnderline
    Friend WithEvents PanelNC14 As Controls.PanelNC
    Friend WithEvents DropDown_Position As Controls.ComboBoxNC
    Friend WithEvents Label14 As Controls.LabelNC
    Friend WithEvents Check_UseGroupFillFence As Controls.CheckBoxNC
    Friend WithEvents Check_UseGroupFillMedian As Controls.CheckBoxNC
    Friend WithEvents Check_UseGroupFill As Controls.CheckBoxNC
    Friend WithEvents Check_UseGroupFillFrame As Controls.CheckBoxNC
    Friend WithEvents DropDown_GroupType As Controls.ComboBoxNC
    Friend WithEvents Label8 As Controls.LabelNC
    Friend WithEvents PanelBlueBorder3 As Controls.PanelBlueBorder
    Friend WithEvents RichTextBox_Notes As System.Windows.Forms.RichTextBox
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents PanelNC16 As Controls.PanelNC
    Friend WithEvents PanelNC15 As Controls.PanelNC
    Friend WithEvents PanelNC17 As Controls.PanelNC
End Class
End Namespace
