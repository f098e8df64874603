' Declares, as part of the HistogramFrm form, the fields for sixteen orange tab buttons, one
' labelled tab panel, and the check boxes, combo boxes and font and shift buttons for the left and
' right titles. None has an initializer, so each stays Nothing until a control is assigned to it.
Namespace PASS_2010
Partial Public NotInheritable Class HistogramFrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Because these are WithEvents fields, a Handles clause naming one of them is attached to
    ''' whatever control the field holds, and reassigning the field moves that handler to the new
    ''' control.
    ''' </summary>
    Friend WithEvents TabButton16 As Controls.ButtonOrange
    Friend WithEvents TabButton14 As Controls.ButtonOrange
    Friend WithEvents TabButton15 As Controls.ButtonOrange
    Friend WithEvents TabButton12 As Controls.ButtonOrange
    Friend WithEvents TabButton11 As Controls.ButtonOrange
    Friend WithEvents TabButton10 As Controls.ButtonOrange
    Friend WithEvents TabButton9 As Controls.ButtonOrange
    Friend WithEvents TabButton8 As Controls.ButtonOrange
    Friend WithEvents TabButton7 As Controls.ButtonOrange
    Friend WithEvents TabButton6 As Controls.ButtonOrange
    Friend WithEvents TabButton5 As Controls.ButtonOrange
    Friend WithEvents TabButton1 As Controls.ButtonOrange
    Friend WithEvents TabButton4 As Controls.ButtonOrange
    Friend WithEvents TabButton3 As Controls.ButtonOrange
    Friend WithEvents TabButton13 As Controls.ButtonOrange
    Friend WithEvents TabButton2 As Controls.ButtonOrange
    ''' <summary>
    ''' Friend access lets any code in the same assembly reach these controls, not only the form
    ''' itself.
    ''' </summary>
    Friend WithEvents TabPanel1 As Controls.PanelLabelTop
    ''' <summary>
    ''' Title controls are grouped by the side and number in their names, such as Right2 with its
    ''' check box, combo box, font button and shift button.
    ''' </summary>
    Friend WithEvents BtnTitleRight2Shift As Controls.ButtonNC
    Friend WithEvents BtnTitleRight2Font As Controls.ButtonNC
    Friend WithEvents ComboTitleRight2 As Controls.ComboBoxNC
    Friend WithEvents CheckTitleRight1 As Controls.CheckBoxNC
    Friend WithEvents CheckTitleLeft1 As Controls.CheckBoxNC
    Friend WithEvents BtnTitleRight1Shift As Controls.ButtonNC
    Friend WithEvents ComboTitleRight1 As Controls.ComboBoxNC
    Friend WithEvents BtnTitleRight1Font As Controls.ButtonNC
    Friend WithEvents CheckTitleLeft2 As Controls.CheckBoxNC
    Friend WithEvents BtnTitleLeft1Shift As Controls.ButtonNC
    Friend WithEvents ComboTitleLeft1 As Controls.ComboBoxNC
    Friend WithEvents BtnTitleLeft1Font As Controls.ButtonNC
    Friend WithEvents CheckTitleRight2 As Controls.CheckBoxNC
End Class
End Namespace
