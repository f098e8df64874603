' Holds the form's child controls as Friend WithEvents fields: panels, buttons, spin boxes,
' labels, check boxes and split buttons from the Controls namespace. Each field is Nothing until
' something assigns it.
Namespace PASS_2010
Partial Public NotInheritable Class BorderBoxFrm
    Inherits System.Windows.Forms.Form

#Region "Fields"
   ''' <summary>
   ''' Each field is WithEvents, so any method of this class with a Handles clause on it is hooked
   ''' to whatever control the field holds. Assigning a new control unhooks those handlers from the
   ''' old one and hooks them to the new one.
   ''' </summary>
   Friend WithEvents FormBackPanel As Controls.PanelFormBack
   Friend WithEvents BlueBorderPanel As Controls.PanelBlueBorder
   ''' <summary>
   ''' Friend access lets any code in the same assembly read or replace these controls, not only
   ''' this form. A replacement picks up the WithEvents handlers as well.
   ''' </summary>
   Friend WithEvents NcPanel1 As Controls.PanelNC
   Friend WithEvents NcPanel2 As Controls.PanelNC
   Friend WithEvents NcPanel3 As Controls.PanelNC
   Friend WithEvents NcButton1 As Controls.ButtonNC
   Friend WithEvents NcButton2 As Controls.ButtonNC
   Friend WithEvents NcPanel4 As Controls.PanelNC
   Friend WithEvents NcSpinBox1 As Controls.SpinBoxNC
   Friend WithEvents NcLabel1 As Controls.LabelNC
   Friend WithEvents NcPanel5 As Controls.PanelNC
   Friend WithEvents SplitButton1 As Controls.SplitButton
   Friend WithEvents NcLabel2 As Controls.LabelNC
   Friend WithEvents NcSpinBox2 As Controls.SpinBoxNC
   Friend WithEvents NcCheckBox1 As Controls.CheckBoxNC
   Friend WithEvents NcPanel6 As Controls.PanelNC
   Friend WithEvents SplitButton2 As Controls.SplitButton
   Friend WithEvents NcCheckBox2 As Controls.CheckBoxNC
   Friend WithEvents NcPanel7 As Controls.PanelNC
   Friend WithEvents SplitButton3 As Controls.SplitButton
   Friend WithEvents NcCheckBox3 As Controls.CheckBoxNC
   Friend WithEvents NcLabel3 As Controls.LabelNC
   Friend WithEvents NcSpinBox3 As Controls.SpinBoxNC
   Friend WithEvents NcLabel4 As Controls.LabelNC
   Friend WithEvents NcSpinBox4 As Controls.SpinBoxNC
   Friend WithEvents NcPanel8 As Controls.PanelNC
   Friend WithEvents NcCheckBox4 As Controls.CheckBoxNC
   Friend WithEvents NcPanel9 As Controls.PanelNC
   Friend WithEvents SplitButton4 As Controls.SplitButton
   Friend WithEvents NcCheckBox5 As Controls.CheckBoxNC
   Friend WithEvents NcSpinBox5 As Controls.SpinBoxNC
   Friend WithEvents NcLabel5 As Controls.LabelNC
   Friend WithEvents NcSpinBox6 As Controls.SpinBoxNC
   Friend WithEvents NcLabel6 As Controls.LabelNC
   Friend WithEvents NcPanel10 As Controls.PanelNC
   Friend WithEvents NcSpinBox7 As Controls.SpinBoxNC
   Friend WithEvents NcLabel7 As Controls.LabelNC
   Friend WithEvents NcLabel8 As Controls.LabelNC
   Friend WithEvents SplitButton5 As Controls.SplitButton
   Friend WithEvents NcSpinBox8 As Controls.SpinBoxNC
   Friend WithEvents NcCheckBox6 As Controls.CheckBoxNC
   Friend WithEvents NcPanel11 As Controls.PanelNC
   Friend WithEvents NcSpinBox9 As Controls.SpinBoxNC
#End Region
End Class
End Namespace
