Namespace PASS_2010
Partial Class SurviveFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents FormBackPanel As Controls.PanelFormBack
    Friend WithEvents BodyPanel As Controls.PanelNC
    Friend WithEvents ActionButton As Controls.ButtonNC
    Friend WithEvents MainSplitter As System.Windows.Forms.SplitContainer
    Friend WithEvents LowerBorderPanel As Controls.PanelBlueBorder
    Friend WithEvents ToolbarPanel As Controls.PanelNC
    Friend WithEvents StatusPanel As Controls.PanelNC
    Friend WithEvents AccentBorderPanel As Controls.PanelBlueBorder
    Friend WithEvents PageTabs As Controls.TabControlNC
    Friend WithEvents ErrorMessageLabel As Controls.LabelNC
    Friend WithEvents FirstTabPage As System.Windows.Forms.TabPage
    Friend WithEvents BlueBorderPanel2 As Controls.PanelBlueBorder
    Friend WithEvents SidebarPanel As Controls.PanelNC
    Friend WithEvents TopHeadingUnderline As Controls.PanelHeadingUnderlineTop
    Friend WithEvents TitleLabel2 As Controls.LabelNC
    Friend WithEvents InfoLabel As Controls.LabelNC
    Friend WithEvents NameTextBox2 As Controls.TextBoxNC
    Friend WithEvents EmailTextBox As Controls.TextBoxNC
    Friend WithEvents FooterPanel2 As Controls.PanelNC
    Friend WithEvents SideBorderPanel As Controls.PanelBlueBorder
    Friend WithEvents TopPanel As Controls.PanelNC
    Friend WithEvents HeadingUnderlinePanel2 As Controls.PanelHeadingUnderlineTop
    Friend WithEvents StatusLabel As Controls.LabelNC
    Friend WithEvents AddressTextBox As Controls.TextBoxNC
    Friend WithEvents CountLabel As Controls.LabelNC
    Friend WithEvents CommentTextBox As Controls.TextBoxNC
    Friend WithEvents SummaryLabel As Controls.LabelNC
    Friend WithEvents SearchTextBox As Controls.TextBoxNC
    Friend WithEvents DescriptionLabel2 As Controls.LabelNC
    Friend WithEvents ResultLabel As Controls.LabelNC
    Friend WithEvents CodeTextBox2 As Controls.TextBoxNC
    Friend WithEvents NoteTextBox As Controls.TextBoxNC
    Friend WithEvents PhoneLabel As Controls.LabelNC
    Friend WithEvents ErrorLabel As Controls.LabelNC
    Friend WithEvents FilterTextBox As Controls.TextBoxNC
    Friend WithEvents SearchInputBox As Controls.TextBoxNC
    Friend WithEvents WarningLabel As Controls.LabelNC
    Friend WithEvents HintLabel As Controls.LabelNC
    Friend WithEvents UserTextBox As Controls.TextBoxNC
    Friend WithEvents PasswordTextBox As Controls.TextBoxNC
    Friend WithEvents CaptionLabel As Controls.LabelNC
    Friend WithEvents SubtitleLabel2 As Controls.LabelNC
    Friend WithEvents ValueTextBox As Controls.TextBoxNC
    Friend WithEvents tbT2 As Controls.TextBoxNC
End Class
End Namespace
