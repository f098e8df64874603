Namespace PASS_2010

    Partial Class HistogramFrm
        Inherits System.Windows.Forms.Form

        Friend WithEvents btnGridMinorV As Controls.SplitButton
        Friend WithEvents checkLine2Vert As Controls.CheckBoxNC
        Friend WithEvents btnGridMajorV As Controls.SplitButton
        Friend WithEvents checkMinorGridX As Controls.CheckBoxNC
        Friend WithEvents btnLine2Hort As Controls.SplitButton
        Friend WithEvents comboXGrid2 As Controls.ComboBoxNC
        Friend WithEvents btnGridMinorH As Controls.SplitButton
        Friend WithEvents btnLine1Hort As Controls.SplitButton
        Friend WithEvents comboXGrid1 As Controls.ComboBoxNC
        Friend WithEvents checkLine1Hort As Controls.CheckBoxNC
        Friend WithEvents checkMajorGridX As Controls.CheckBoxNC
        Friend WithEvents checkLine2Hort As Controls.CheckBoxNC
        Friend WithEvents btnGridMajorH As Controls.SplitButton
        Friend WithEvents tabPanel4 As Controls.PanelLabelTop
        Friend WithEvents btnSymbolChangeAll As Controls.ButtonNC
        Friend WithEvents btnSym2 As Controls.SplitButton
        Friend WithEvents btnSym4 As Controls.SplitButton
        Friend WithEvents btnSym8 As Controls.SplitButton
        Friend WithEvents btnSym6 As Controls.SplitButton
        Friend WithEvents btnSym10 As Controls.SplitButton
        Friend WithEvents btnSym14 As Controls.SplitButton
        Friend WithEvents btnSym12 As Controls.SplitButton
        Friend WithEvents btnSym18 As Controls.SplitButton
        Friend WithEvents btnSym16 As Controls.SplitButton
        Friend WithEvents btnSym19 As Controls.SplitButton

    End Class

End Namespace
