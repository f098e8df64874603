Namespace PASS_2010
Partial NotInheritable Class HistogramFrm
    Inherits Form

    Friend WithEvents _buttonNc18 As Controls.ButtonNC
    Friend WithEvents _tabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents _tabPanel6 As Controls.PanelLabelTop
    Friend WithEvents _tabPage7 As System.Windows.Forms.TabPage
    Friend WithEvents _tabPanel7 As Controls.PanelLabelTop
    Friend WithEvents _tabPage1b As System.Windows.Forms.TabPage
    Friend WithEvents _btnDeleteLine As Controls.ButtonNC
    Friend WithEvents _listBoxExtraLines As System.Windows.Forms.CheckedListBox
    Friend WithEvents _btnAddLine As Controls.ButtonNC
    Friend WithEvents _textBoxRefLineY2 As Controls.TextBoxNC
    Friend WithEvents _textBoxRefLineY1 As Controls.TextBoxNC
    Friend WithEvents _btnRefLine As Controls.SplitButton
    Friend WithEvents _textBoxRefLineX2 As Controls.TextBoxNC
    Friend WithEvents _textBoxRefLineX1 As Controls.TextBoxNC
    Friend WithEvents _tabPage2b As System.Windows.Forms.TabPage
    Friend WithEvents _btnDeleteComment As Controls.ButtonNC
    Friend WithEvents _listBoxComment As System.Windows.Forms.CheckedListBox
    Friend WithEvents _btnAddComment As Controls.ButtonNC
    Friend WithEvents _spinCommentShiftV As Controls.SpinBoxNC
    Friend WithEvents _textBoxCommentLocationV As Controls.TextBoxNC
End Class
End Namespace
