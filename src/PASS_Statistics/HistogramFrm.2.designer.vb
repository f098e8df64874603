Namespace PASS_Statistics

    Partial Class HistogramFrm
        Inherits System.Windows.Forms.Form

        Friend WithEvents btnGridMinorV As Controls.SplitButton
        Friend WithEvents checkLine2Vert As Controls.CheckBoxNC
        Friend WithEvents panelNc42 As Controls.PanelNC
        Friend WithEvents btnGridMajorV As Controls.SplitButton
        Friend WithEvents panelNc106 As Controls.PanelNC
        Friend WithEvents headingUnderline46 As Controls.HeadingUnderline
        Friend WithEvents checkMinorGridX As Controls.CheckBoxNC
        Friend WithEvents panelNc63 As Controls.PanelNC
        Friend WithEvents btnLine2Hort As Controls.SplitButton
        Friend WithEvents comboXGrid2 As Controls.ComboBoxNC
        Friend WithEvents panelNc54 As Controls.PanelNC
        Friend WithEvents btnGridMinorH As Controls.SplitButton
        Friend WithEvents panelNc62 As Controls.PanelNC
        Friend WithEvents btnLine1Hort As Controls.SplitButton
        Friend WithEvents comboXGrid1 As Controls.ComboBoxNC
        Friend WithEvents checkLine1Hort As Controls.CheckBoxNC
        Friend WithEvents checkMajorGridX As Controls.CheckBoxNC
        Friend WithEvents checkLine2Hort As Controls.CheckBoxNC
        Friend WithEvents panelNc53 As Controls.PanelNC
        Friend WithEvents btnGridMajorH As Controls.SplitButton
        Friend WithEvents tabPage4 As System.Windows.Forms.TabPage
        Friend WithEvents tabPanel4 As Controls.PanelLabelTop
        Friend WithEvents btnSymbolChangeAll As Controls.ButtonNC
        Friend WithEvents tabControlNc3 As Controls.TabControlNC
        Friend WithEvents tabPage10 As System.Windows.Forms.TabPage
        Friend WithEvents panelNc121 As Controls.PanelNC
        Friend WithEvents btnSym2 As Controls.SplitButton
        Friend WithEvents label19 As Controls.LabelNC
        Friend WithEvents btnSym4 As Controls.SplitButton
        Friend WithEvents label32 As Controls.LabelNC
        Friend WithEvents label45 As Controls.LabelNC
        Friend WithEvents btnSym8 As Controls.SplitButton
        Friend WithEvents label36 As Controls.LabelNC
        Friend WithEvents label92 As Controls.LabelNC
        Friend WithEvents label28 As Controls.LabelNC
        Friend WithEvents btnSym6 As Controls.SplitButton
        Friend WithEvents btnSym10 As Controls.SplitButton
        Friend WithEvents label38 As Controls.LabelNC
        Friend WithEvents label91 As Controls.LabelNC
        Friend WithEvents btnSym14 As Controls.SplitButton
        Friend WithEvents label29 As Controls.LabelNC
        Friend WithEvents btnSym12 As Controls.SplitButton
        Friend WithEvents btnSym18 As Controls.SplitButton
        Friend WithEvents btnSym16 As Controls.SplitButton
        Friend WithEvents btnSym19 As Controls.SplitButton

    End Class

End Namespace
