Imports Controls

Namespace PASS_2010
Partial Public NotInheritable Class HistogramFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents LabelSlot1 As LabelNC
    Friend WithEvents LabelSlot2 As LabelNC
    Friend WithEvents LabelSlot3 As LabelNC
    Friend WithEvents LabelSlot4 As LabelNC
    Friend WithEvents LabelSlot5 As LabelNC
    Friend SpinBoxSlot1 As SpinBoxNC
    Friend WithEvents LabelSlot6 As LabelNC
    Friend TextBoxSlot1 As TextBoxNC
    Friend WithEvents LabelSlot7 As LabelNC
    Friend SpinBoxSlot2 As SpinBoxNC
    Friend ButtonSlot1 As ButtonNC
    Friend TextBoxSlot2 As TextBoxNC
    Friend WithEvents LabelSlot8 As LabelNC
    Friend WithEvents LabelSlot9 As LabelNC
    Friend WithEvents LabelSlot10 As LabelNC
    Friend WithEvents LabelSlot11 As LabelNC
    Friend WithEvents LabelSlot12 As LabelNC
    Friend WithEvents LabelSlot13 As LabelNC
    Friend WithEvents TabPageSlot1 As System.Windows.Forms.TabPage
    Friend WithEvents PanelLabelSlot1 As PanelLabelTop
    Friend WithEvents TabPageSlot2 As System.Windows.Forms.TabPage
    Friend WithEvents PanelLabelSlot2 As PanelLabelTop
    Friend WithEvents PanelSlot1 As PanelNC
    Friend WithEvents PanelSlot2 As PanelNC
    Friend ButtonSlot2 As ButtonNC
    Friend WithEvents PanelSlot3 As PanelNC
    Friend ButtonSlot3 As ButtonNC
    Friend WithEvents LabelSlot14 As LabelNC
    Friend ButtonSlot4 As ButtonNC
    Friend WithEvents CheckBoxSlot1 As CheckBoxNC
    Friend ButtonSlot5 As ButtonNC
    Friend ListBoxSlot1 As ListBoxNC
    Friend WithEvents CheckBoxSlot2 As CheckBoxNC
    Friend WithEvents HeadingSlot1 As HeadingUnderline
    Friend WithEvents TabPageSlot3 As System.Windows.Forms.TabPage
    Friend WithEvents PanelLabelSlot3 As PanelLabelTop
    Friend WithEvents PanelSlot4 As PanelNC
    Friend WithEvents PanelSlot5 As PanelNC
    Friend WithEvents LabelSlot15 As LabelNC
    Friend WithEvents SplitButtonSlot1 As SplitButton
    Friend WithEvents SpinBoxSlot3 As SpinBoxNC
    Friend WithEvents CheckBoxSlot3 As CheckBoxNC
    Friend WithEvents HeadingSlot2 As HeadingUnderline
    Friend WithEvents PanelSlot6 As PanelNC
    Friend WithEvents PanelSlot7 As PanelNC
    Friend WithEvents SpinBoxSlot4 As SpinBoxNC
End Class
End Namespace
