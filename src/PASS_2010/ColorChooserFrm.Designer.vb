Imports Controls

Namespace PASS_2010
Partial Public NotInheritable Class ColorChooserFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents newColor As PictureBoxNC
    Friend WithEvents label1 As LabelNC
    Friend WithEvents oldColor As PictureBoxNC
    Friend WithEvents label2 As LabelNC
    Friend WithEvents label3 As LabelNC
    Friend WithEvents okButton As ButtonNC
    Friend WithEvents cancelColorButton As ButtonNC
    Friend WithEvents label5 As LabelNC
    Friend WithEvents colorQuad As PictureBoxNC
    Friend WithEvents lumBox As PictureBoxNC
    Friend WithEvents hrUpDown As SpinBoxNC
    Friend WithEvents sgUpDown As SpinBoxNC
    Friend WithEvents lbUpDown As SpinBoxNC
    Friend WithEvents hrLabel As LabelNC
    Friend WithEvents sgLabel As LabelNC
    Friend WithEvents lbLabel As LabelNC
    Friend WithEvents rgbRadio As RadioButtonNC
    Friend WithEvents hslRadio As RadioButtonNC
    Friend WithEvents lumButton As ButtonNC
    Friend WithEvents lumPanel As PanelNC
    Friend WithEvents crossHairTopPb As PictureBoxNC
    Friend WithEvents crossHairBottomPb As PictureBoxNC
End Class
End Namespace
