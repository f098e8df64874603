Namespace PASS_Statistics
Partial Class HistogramFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents label67 As Controls.LabelNC
    Friend WithEvents btnSym47 As Controls.SplitButton
    Friend WithEvents btnSym55 As Controls.SplitButton
    Friend WithEvents label66 As Controls.LabelNC
    Friend WithEvents label69 As Controls.LabelNC
    Friend WithEvents btnSym54 As Controls.SplitButton
    Friend WithEvents btnSym48 As Controls.SplitButton
    Friend WithEvents btnSym51 As Controls.SplitButton
    Friend WithEvents btnSym52 As Controls.SplitButton
    Friend WithEvents label70 As Controls.LabelNC
    Friend WithEvents btnSym53 As Controls.SplitButton
    Friend WithEvents label71 As Controls.LabelNC
    Friend WithEvents btnSym56 As Controls.SplitButton
    Friend WithEvents label68 As Controls.LabelNC
    Friend WithEvents btnSym60 As Controls.SplitButton
    Friend WithEvents btnSym49 As Controls.SplitButton
    Friend WithEvents btnSym45 As Controls.SplitButton
    Friend WithEvents tabPage13b As System.Windows.Forms.TabPage
    Friend WithEvents panelNc126 As Controls.PanelNC
    Friend WithEvents label18 As Controls.LabelNC
    Friend WithEvents btnSym78 As Controls.SplitButton
    Friend WithEvents label117 As Controls.LabelNC
    Friend WithEvents label120 As Controls.LabelNC
    Friend WithEvents btnSym61 As Controls.SplitButton
    Friend WithEvents btnSym76 As Controls.SplitButton
    Friend WithEvents btnSym64 As Controls.SplitButton
    Friend WithEvents label121 As Controls.LabelNC
    Friend WithEvents label119 As Controls.LabelNC
    Friend WithEvents btnSym63 As Controls.SplitButton
    Friend WithEvents btnSym77 As Controls.SplitButton
    Friend WithEvents label112 As Controls.LabelNC
    Friend WithEvents label115 As Controls.LabelNC
    Friend WithEvents label116 As Controls.LabelNC
    Friend WithEvents label114 As Controls.LabelNC
    Friend WithEvents btnSym62 As Controls.SplitButton
    Friend WithEvents label103 As Controls.LabelNC
    Friend WithEvents label106 As Controls.LabelNC
    Friend WithEvents label110 As Controls.LabelNC
    Friend WithEvents btnSym79 As Controls.SplitButton
    Friend WithEvents label105 As Controls.LabelNC
    Friend WithEvents label99 As Controls.LabelNC
    Friend WithEvents labelSlot20 As Controls.LabelNC
    Friend WithEvents label102 As Controls.LabelNC
    Friend WithEvents btnSym67 As Controls.SplitButton
    Friend WithEvents label100 As Controls.LabelNC
    Friend WithEvents label95 As Controls.LabelNC
End Class
End Namespace
