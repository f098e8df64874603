Namespace PASS_Statistics
Partial Class ScatterPlotFrm1
    Inherits System.Windows.Forms.Form

    Friend WithEvents btnSym26 As Controls.SplitButton
    Friend WithEvents btnSym25 As Controls.SplitButton
    Friend WithEvents label88 As Controls.LabelNC
    Friend WithEvents label89 As Controls.LabelNC
    Friend WithEvents label90 As Controls.LabelNC
    Friend WithEvents label94 As Controls.LabelNC
    Friend WithEvents label95 As Controls.LabelNC
    Friend WithEvents label96 As Controls.LabelNC
    Friend WithEvents label97 As Controls.LabelNC
    Friend WithEvents label98 As Controls.LabelNC
    Friend WithEvents btnSym78 As Controls.SplitButton
    Friend WithEvents btnSym84 As Controls.SplitButton
    Friend WithEvents btnSym79 As Controls.SplitButton
    Friend WithEvents btnSym83 As Controls.SplitButton
    Friend WithEvents btnSym77 As Controls.SplitButton
    Friend WithEvents btnSym80 As Controls.SplitButton
    Friend WithEvents btnSym82 As Controls.SplitButton
    Friend WithEvents btnSym81 As Controls.SplitButton
    Friend WithEvents label99 As Controls.LabelNC
    Friend WithEvents label100 As Controls.LabelNC
    Friend WithEvents label101 As Controls.LabelNC
    Friend WithEvents label102 As Controls.LabelNC
    Friend WithEvents label103 As Controls.LabelNC
    Friend WithEvents label105 As Controls.LabelNC
    Friend WithEvents label106 As Controls.LabelNC
    Friend WithEvents label110 As Controls.LabelNC
    Friend WithEvents btnSym70 As Controls.SplitButton
    Friend WithEvents btnSym76 As Controls.SplitButton
    Friend WithEvents btnSym71 As Controls.SplitButton
    Friend WithEvents btnSym75 As Controls.SplitButton
    Friend WithEvents btnSym69 As Controls.SplitButton
    Friend WithEvents btnSym72 As Controls.SplitButton
    Friend WithEvents btnSym74 As Controls.SplitButton
    Friend WithEvents btnSym73 As Controls.SplitButton
    Friend WithEvents label112 As Controls.LabelNC
    Friend WithEvents label114 As Controls.LabelNC
    Friend WithEvents label115 As Controls.LabelNC
    Friend WithEvents label116 As Controls.LabelNC
    Friend WithEvents label117 As Controls.LabelNC
    Friend WithEvents label119 As Controls.LabelNC
    Friend WithEvents label120 As Controls.LabelNC
    Friend WithEvents label121 As Controls.LabelNC
    Friend WithEvents btnSym62 As Controls.SplitButton
    Friend WithEvents btnSym68 As Controls.SplitButton
    Friend WithEvents btnSym63 As Controls.SplitButton
    Friend WithEvents btnSym67 As Controls.SplitButton
End Class
End Namespace
