Namespace PASS_2010
Partial Public NotInheritable Class OptionsFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents spinMaxN As Global.Controls.SpinBoxNC
    Friend WithEvents labelNC11 As Global.Controls.LabelNC
    Friend WithEvents labelNC10 As Global.Controls.LabelNC
    Friend WithEvents spinAzero As Global.Controls.SpinBoxNC
    Friend WithEvents tabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents labelNC13 As Global.Controls.LabelNC
    Friend WithEvents labelNC14 As Global.Controls.LabelNC
    Friend WithEvents spinNumInputSSRows As Global.Controls.SpinBoxNC
    Friend WithEvents tabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents labelNC7 As Global.Controls.LabelNC
    Friend WithEvents checkExitWindow As Global.Controls.CheckBoxNC
    Friend WithEvents dropDownEnterPower As Global.Controls.ComboBoxNC
    Friend WithEvents spinNumInputSSCols As Global.Controls.SpinBoxNC
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents labelNC5 As Global.Controls.LabelNC
    Friend WithEvents panelNC110 As Global.Controls.PanelNC
    Friend WithEvents richTextBoxNotes As System.Windows.Forms.RichTextBox
    Friend WithEvents panelNC4 As Global.Controls.PanelNC
    Friend WithEvents spinNumOutputSSCols As Global.Controls.SpinBoxNC
    Friend WithEvents labelNC6 As Global.Controls.LabelNC
    Friend WithEvents labelNC8 As Global.Controls.LabelNC
    Friend WithEvents spinNumOutputSSRows As Global.Controls.SpinBoxNC
    Friend WithEvents panelHeadingUnderlineTop3 As Global.Controls.PanelHeadingUnderlineTop
    Friend WithEvents panelHeadingUnderlineTop2 As Global.Controls.PanelHeadingUnderlineTop
    Friend WithEvents panelHeadingUnderlineTop1 As Global.Controls.PanelHeadingUnderlineTop
    Friend WithEvents panelHeadingUnderlineTop4 As Global.Controls.PanelHeadingUnderlineTop
    Friend WithEvents labelAzero As Global.Controls.LabelNC
    Friend WithEvents labelPrec As Global.Controls.LabelNC
    Friend WithEvents panelHeadingUnderlineTop5 As Global.Controls.PanelHeadingUnderlineTop
    Friend WithEvents panelHeadingUnderlineTop6 As Global.Controls.PanelHeadingUnderlineTop
    Friend WithEvents panelHeadingUnderlineTop8 As Global.Controls.PanelHeadingUnderlineTop
    Friend WithEvents panelHeadingUnderlineTop7 As Global.Controls.PanelHeadingUnderlineTop
    Friend WithEvents panelHeadingUnderlineTop9 As Global.Controls.PanelHeadingUnderlineTop
    Friend WithEvents checkProcInfo As Global.Controls.CheckBoxNC
    Friend WithEvents radioPageSizeLegal As Global.Controls.RadioButtonNC
    Friend WithEvents panelNC7 As Global.Controls.PanelNC
    Friend WithEvents radioOrientLandscape As Global.Controls.RadioButtonNC
    Friend WithEvents radioOrientPortrait As Global.Controls.RadioButtonNC
    Friend WithEvents labelNC17 As Global.Controls.LabelNC
    Friend WithEvents tabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents panelHeadingUnderlineTop11 As Global.Controls.PanelHeadingUnderlineTop
    Friend WithEvents labelNC18 As Global.Controls.LabelNC
End Class
End Namespace
