Namespace PASS_2010
Partial Public NotInheritable Class SigmaFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents SearchTextBox As Global.Controls.TextBoxNC
    Friend WithEvents CaptionLabel As Global.Controls.LabelNC
    Friend WithEvents BlueBorderPanel As Global.Controls.PanelBlueBorder
    Friend WithEvents ContentPanel As Global.Controls.PanelNC
    Friend WithEvents HeadingUnderlinePanel As Global.Controls.PanelHeadingUnderlineTop
    Friend WithEvents TitleLabel As Global.Controls.LabelNC
    Friend WithEvents InputTextBox As Global.Controls.TextBoxNC
    Friend WithEvents StatusLabel As Global.Controls.LabelNC
    Friend WithEvents NoteTextBox As Global.Controls.TextBoxNC
    Friend WithEvents FooterPanel As Global.Controls.PanelNC
    Friend WithEvents FooterBorderPanel As Global.Controls.PanelBlueBorder
    Friend WithEvents BodyPanel As Global.Controls.PanelNC
    Friend WithEvents SubheadingUnderlinePanel As Global.Controls.PanelHeadingUnderlineTop
    Friend WithEvents ValueTextBox As Global.Controls.TextBoxNC
    Friend WithEvents HintLabel As Global.Controls.LabelNC
    Friend WithEvents DetailLabel As Global.Controls.LabelNC
    Friend WithEvents ReferenceTextBox As Global.Controls.TextBoxNC
    Friend WithEvents PathTextBox As Global.Controls.TextBoxNC
    Friend WithEvents ErrorLabel As Global.Controls.LabelNC
    Friend WithEvents ToolbarPanel As Global.Controls.PanelNC
    Friend WithEvents BannerBorderPanel As Global.Controls.PanelBlueBorder
    Friend WithEvents SidebarPanel As Global.Controls.PanelNC
    Friend WithEvents SidebarUnderlinePanel As Global.Controls.PanelHeadingUnderlineTop
    Friend WithEvents OptionRadioButton As Global.Controls.RadioButtonNC
    Friend WithEvents AltOptionRadioButton As Global.Controls.RadioButtonNC
    Friend WithEvents SummaryLabel As Global.Controls.LabelNC
    Friend WithEvents ExpiryLabel As Global.Controls.LabelNC
    Friend WithEvents InfoToolTip As Global.Controls.ToolTipNC
    Friend WithEvents ActionPanel As Global.Controls.PanelNC
    Friend WithEvents PrimaryButton As Global.Controls.ButtonOrange
    Friend WithEvents SecondaryButton As Global.Controls.ButtonOrange
    Friend WithEvents TertiaryButton As Global.Controls.ButtonOrange
    Friend WithEvents ButtonPanel As Global.Controls.PanelNC
    Friend WithEvents DescriptionRichTextBox As System.Windows.Forms.RichTextBox
End Class
End Namespace
