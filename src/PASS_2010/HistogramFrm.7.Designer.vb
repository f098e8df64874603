Namespace PASS_2010
Partial NotInheritable Class HistogramFrm
    Inherits Form

    Friend WithEvents _btnVLabelShift As Controls.ButtonNC
    Friend WithEvents _buttonNc18 As Controls.ButtonNC
    Friend WithEvents _headingUnderline12 As Controls.HeadingUnderline
    Friend WithEvents _tabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents _tabPanel6 As Controls.PanelLabelTop
    Friend WithEvents _panel18 As Controls.PanelNC
    Friend WithEvents _headingUnderline23 As Controls.HeadingUnderline
    Friend WithEvents _panel15 As Controls.PanelNC
    Friend WithEvents _headingUnderline1 As Controls.HeadingUnderline
    Friend WithEvents _tabPage7 As System.Windows.Forms.TabPage
    Friend WithEvents _tabPanel7 As Controls.PanelLabelTop
    Friend WithEvents _tabControlNc2 As Controls.TabControlNC
    Friend WithEvents _tabPage1b As System.Windows.Forms.TabPage
    Friend WithEvents _panelNc127 As Controls.PanelNC
    Friend WithEvents _btnDeleteLine As Controls.ButtonNC
    Friend WithEvents _listBoxExtraLines As System.Windows.Forms.CheckedListBox
    Friend WithEvents _btnAddLine As Controls.ButtonNC
    Friend WithEvents _headingUnderline25 As Controls.HeadingUnderline
    Friend WithEvents _panelNc128 As Controls.PanelNC
    Friend WithEvents _textBoxRefLineY2 As Controls.TextBoxNC
    Friend WithEvents _labelNc23 As Controls.LabelNC
    Friend WithEvents _textBoxRefLineY1 As Controls.TextBoxNC
    Friend WithEvents _labelNc22 As Controls.LabelNC
    Friend WithEvents _btnRefLine As Controls.SplitButton
    Friend WithEvents _labelNc2 As Controls.LabelNC
    Friend WithEvents _labelNc3 As Controls.LabelNC
    Friend WithEvents _labelNc38 As Controls.LabelNC
    Friend WithEvents _textBoxRefLineX2 As Controls.TextBoxNC
    Friend WithEvents _labelNc43 As Controls.LabelNC
    Friend WithEvents _textBoxRefLineX1 As Controls.TextBoxNC
    Friend WithEvents _labelNc47 As Controls.LabelNC
    Friend WithEvents _labelNc14 As Controls.LabelNC
    Friend WithEvents _labelNc49 As Controls.LabelNC
    Friend WithEvents _labelNc46 As Controls.LabelNC
    Friend WithEvents _labelNc48 As Controls.LabelNC
    Friend WithEvents _labelNc44 As Controls.LabelNC
    Friend WithEvents _tabPage2b As System.Windows.Forms.TabPage
    Friend WithEvents _panelNc129 As Controls.PanelNC
    Friend WithEvents _headingUnderline6 As Controls.HeadingUnderline
    Friend WithEvents _btnDeleteComment As Controls.ButtonNC
    Friend WithEvents _listBoxComment As System.Windows.Forms.CheckedListBox
    Friend WithEvents _btnAddComment As Controls.ButtonNC
    Friend WithEvents _panelNc131 As Controls.PanelNC
    Friend WithEvents _spinCommentShiftV As Controls.SpinBoxNC
    Friend WithEvents _textBoxCommentLocationV As Controls.TextBoxNC
    Friend WithEvents _labelNc27 As Controls.LabelNC
End Class
End Namespace
