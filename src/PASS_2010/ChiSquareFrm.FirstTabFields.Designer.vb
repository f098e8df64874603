Namespace PASS_2010
Partial Class ChiSquareFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents FormBackPanel As Controls.PanelFormBack
    Friend WithEvents ContentPanel As Controls.PanelNC
    Friend WithEvents RunButton As Controls.ButtonNC
    Friend WithEvents MainSplitter As System.Windows.Forms.SplitContainer
    Friend WithEvents BlueBorderPanel As Controls.PanelBlueBorder
    Friend WithEvents ResultsPanel As Controls.PanelNC
    Friend WithEvents InputPanel As Controls.PanelNC
    Friend WithEvents HeaderBorderPanel As Controls.PanelBlueBorder
    Friend WithEvents MainTabs As Controls.TabControlNC
    Friend WithEvents FirstTab As System.Windows.Forms.TabPage
    Friend WithEvents SecondTab As System.Windows.Forms.TabPage
    Friend WithEvents HeadingPanel As Controls.PanelHeadingUnderlineTop
    Friend WithEvents FooterBorderPanel As Controls.PanelBlueBorder
    Friend WithEvents DataSheet As FarPoint.Win.Spread.FpSpread
    Friend WithEvents ActiveSheet As FarPoint.Win.Spread.SheetView
    Friend WithEvents NameTextBox As Controls.TextBoxNC
    Friend WithEvents ValueTextBox As Controls.TextBoxNC
    Friend WithEvents SampleTextBox As Controls.TextBoxNC
    Friend WithEvents ResultTextBox As Controls.TextBoxNC
    Friend WithEvents ExpectedTextBox As Controls.TextBoxNC
    Friend WithEvents TotalTextBox As Controls.TextBoxNC
    Friend WithEvents TitleLabel As Controls.LabelNC
    Friend WithEvents CalculateButton As Controls.ButtonNC
    Friend WithEvents DegreesTextBox As Controls.TextBoxNC
    Friend WithEvents UnitLabel As Controls.LabelNC
    Friend WithEvents NoteLabel As Controls.LabelNC
    Friend WithEvents StatusLabel As Controls.LabelNC
    Friend WithEvents ChiLabel As Controls.LabelNC
    Friend WithEvents PValueLabel As Controls.LabelNC
    Friend WithEvents FormulaLabel As Controls.LabelNC
    Friend WithEvents GridContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CopyMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PrintMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
End Namespace
