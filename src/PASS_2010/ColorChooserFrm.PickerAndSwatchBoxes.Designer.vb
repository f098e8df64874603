Namespace PASS_2010
Partial Class ColorChooserFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents MainPreviewBox As Controls.PictureBoxNC
    Friend WithEvents HuePickerBox As Controls.PictureBoxNC
    Friend WithEvents SaturationPickerBox As Controls.PictureBoxNC
    Friend WithEvents OptionsPanel As Controls.PanelNC
    Friend WithEvents PreviewBox As Controls.PictureBoxNC
    Friend WithEvents CancelButton As Controls.ButtonNC
    Friend WithEvents AlphaSpinBox As Controls.SpinBoxNC
    Friend WithEvents ValueLabel As Controls.LabelNC
    Friend WithEvents ResetButton As Controls.ButtonNC
    Friend WithEvents GradientBox As Controls.PictureBoxNC
    Friend WithEvents RedSliderBox As Controls.PictureBoxNC
    Friend WithEvents GreenSliderBox As Controls.PictureBoxNC
    Friend WithEvents BlueSliderBox As Controls.PictureBoxNC
    Friend WithEvents AlphaSliderBox As Controls.PictureBoxNC
    Friend WithEvents HueSliderBox As Controls.PictureBoxNC
    Friend WithEvents SwatchBox1 As Controls.PictureBoxNC
    Friend WithEvents SwatchBox2 As Controls.PictureBoxNC
    Friend WithEvents SwatchBox3 As Controls.PictureBoxNC
    Friend WithEvents SwatchBox4 As Controls.PictureBoxNC
    Friend WithEvents SwatchBox5 As Controls.PictureBoxNC
    Friend WithEvents SwatchBox6 As Controls.PictureBoxNC
    Friend WithEvents SwatchBox7 As Controls.PictureBoxNC
    Friend WithEvents SwatchBox8 As Controls.PictureBoxNC
    Friend WithEvents SwatchBox9 As Controls.PictureBoxNC
    Friend WithEvents SwatchBox10 As Controls.PictureBoxNC
    Friend WithEvents SwatchBox11 As Controls.PictureBoxNC
    Friend WithEvents SwatchBox12 As Controls.PictureBoxNC
    Friend WithEvents SwatchBox13 As Controls.PictureBoxNC
    Friend WithEvents SwatchBox14 As Controls.PictureBoxNC
    Friend WithEvents SwatchBox15 As Controls.PictureBoxNC
    Friend WithEvents SwatchBox16 As Controls.PictureBoxNC
    Friend WithEvents SwatchBox17 As Controls.PictureBoxNC

End Class
End Namespace
