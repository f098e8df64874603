' Declares the controls of a Windows Forms dialog as Friend WithEvents fields in one part of a
' partial form class, so that handlers elsewhere in the class can bind to them with Handles
' clauses. The fields hold no state of their own until controls are assigned to them.
Namespace PASS_2010
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public NotInheritable Class SigmaFrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Because each field is WithEvents, assigning a new control to it detaches any Handles-bound
    ''' handlers from the old control and attaches them to the new one.
    ''' </summary>
    Friend WithEvents tbCIInputAlpha As Controls.TextBoxNC
    Friend WithEvents labelNC24 As Controls.LabelNC
    Friend WithEvents panelBlueBorder22 As Controls.PanelBlueBorder
    Friend WithEvents panelNC37 As Controls.PanelNC
    Friend WithEvents panelHeadingUnderlineTop16 As Controls.PanelHeadingUnderlineTop
    Friend WithEvents labelNC20 As Controls.LabelNC
    ''' <summary>
    ''' The order of these declarations has no effect on layout or tab order.
    ''' </summary>
    Friend WithEvents tbCovMatOutputRho As Controls.TextBoxNC
    Friend WithEvents labelNC25 As Controls.LabelNC
    Friend WithEvents tbCovMatOutputSD As Controls.TextBoxNC
    Friend WithEvents panelNC38 As Controls.PanelNC
    Friend WithEvents panelBlueBorder23 As Controls.PanelBlueBorder
    Friend WithEvents panelNC39 As Controls.PanelNC
    Friend WithEvents panelHeadingUnderlineTop17 As Controls.PanelHeadingUnderlineTop
    Friend WithEvents tbCovMatInputT As Controls.TextBoxNC
    Friend WithEvents labelNC26 As Controls.LabelNC
    Friend WithEvents labelNC27 As Controls.LabelNC
    Friend WithEvents tbCovMatInputMSW As Controls.TextBoxNC
    Friend WithEvents tbCovMatInputMSB As Controls.TextBoxNC
    Friend WithEvents labelNC28 As Controls.LabelNC
    Friend WithEvents panelNC40 As Controls.PanelNC
    Friend WithEvents panelBlueBorder24 As Controls.PanelBlueBorder
    Friend WithEvents panelNC41 As Controls.PanelNC
    Friend WithEvents panelHeadingUnderlineTop18 As Controls.PanelHeadingUnderlineTop
    ''' <summary>
    ''' These two radio buttons are separate fields, and nothing in their declarations makes them
    ''' exclusive.
    ''' </summary>
    Friend WithEvents rbCovMatConstantAC As Controls.RadioButtonNC
    Friend WithEvents rbCovMat1stOrderAC As Controls.RadioButtonNC
    Friend WithEvents labelNC29 As Controls.LabelNC
    Friend WithEvents labelCovMatOutput As Controls.LabelNC
    Friend WithEvents toolTipNC1 As Controls.ToolTipNC
    Friend WithEvents panelHelp As Controls.PanelNC
    Friend WithEvents btnAddToFav As Controls.ButtonOrange
    Friend WithEvents btnPdf As Controls.ButtonOrange
    Friend WithEvents btnHelp As Controls.ButtonOrange
    Friend WithEvents panelNC42 As Controls.PanelNC
    ''' <summary>
    ''' This is the only field typed directly from System.Windows.Forms rather than from the
    ''' Controls namespace.
    ''' </summary>
    Friend WithEvents richTextBoxNotes As System.Windows.Forms.RichTextBox



End Class
End Namespace
