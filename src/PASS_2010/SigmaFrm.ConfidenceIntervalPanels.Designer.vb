Namespace PASS_2010
Partial Class SigmaFrm
   Inherits System.Windows.Forms.Form

   Friend WithEvents labelNC6 As Controls.LabelNC
   Friend WithEvents tbPercOutputSD As Controls.TextBoxNC
   Friend WithEvents panelBlueBorder16 As Controls.PanelBlueBorder
   Friend WithEvents panelNC27 As Controls.PanelNC
   Friend WithEvents panelHeadingUnderlineTop10 As Controls.PanelHeadingUnderlineTop
   Friend WithEvents labelNC16 As Controls.LabelNC
   Friend WithEvents tbCOVOutputSD As Controls.TextBoxNC
   Friend WithEvents panelNC28 As Controls.PanelNC
   Friend WithEvents panelBlueBorder17 As Controls.PanelBlueBorder
   Friend WithEvents panelNC29 As Controls.PanelNC
   Friend WithEvents panelHeadingUnderlineTop11 As Controls.PanelHeadingUnderlineTop
   Friend WithEvents labelNC17 As Controls.LabelNC
   Friend WithEvents tbCOVInputMean As Controls.TextBoxNC
   Friend WithEvents tbCOVInputCOV As Controls.TextBoxNC
   Friend WithEvents labelNC18 As Controls.LabelNC
   Friend WithEvents panelNC30 As Controls.PanelNC
   Friend WithEvents panelBlueBorder18 As Controls.PanelBlueBorder
   Friend WithEvents panelNC31 As Controls.PanelNC
   Friend WithEvents panelHeadingUnderlineTop12 As Controls.PanelHeadingUnderlineTop
   Friend WithEvents labelNC19 As Controls.LabelNC
   Friend WithEvents panelBlueBorder19 As Controls.PanelBlueBorder
   Friend WithEvents panelNC32 As Controls.PanelNC
   Friend WithEvents panelHeadingUnderlineTop13 As Controls.PanelHeadingUnderlineTop
   Friend WithEvents labelCIOutputLower As Controls.LabelNC
   Friend WithEvents tbCIOutputLower As Controls.TextBoxNC
   Friend WithEvents panelNC33 As Controls.PanelNC
   Friend WithEvents panelBlueBorder20 As Controls.PanelBlueBorder
   Friend WithEvents panelNC34 As Controls.PanelNC
   Friend WithEvents panelHeadingUnderlineTop14 As Controls.PanelHeadingUnderlineTop
   Friend WithEvents labelNC21 As Controls.LabelNC
   Friend WithEvents tbCIInputN As Controls.TextBoxNC
   Friend WithEvents tbCIInputSD As Controls.TextBoxNC
   Friend WithEvents labelNC22 As Controls.LabelNC
   Friend WithEvents panelNC35 As Controls.PanelNC
   Friend WithEvents panelBlueBorder21 As Controls.PanelBlueBorder
   Friend WithEvents panelNC36 As Controls.PanelNC
   Friend WithEvents panelHeadingUnderlineTop15 As Controls.PanelHeadingUnderlineTop
   Friend WithEvents labelNC23 As Controls.LabelNC
   Friend WithEvents labelCIOutputUpper As Controls.LabelNC
   Friend WithEvents tbCIOutputUpper As Controls.TextBoxNC

End Class
End Namespace
