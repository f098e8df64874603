Namespace PASS_2010
Partial NotInheritable Class ShapeFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents BackPanel As Controls.PanelFormBack
    Friend WithEvents TitlePanel As Controls.PanelLabelTop
    Friend WithEvents ContentPanel As Controls.PanelNC
    Friend WithEvents ShapeButton01 As Controls.ButtonNC
    Friend WithEvents ShapeButton02 As Controls.ButtonNC
    Friend WithEvents ShapeComboBox As Controls.ComboBoxNC
    Friend WithEvents ShapeButton03 As Controls.ButtonNC
    Friend WithEvents ShapeButton04 As Controls.ButtonNC
    Friend WithEvents ShapeButton05 As Controls.ButtonNC
    Friend WithEvents ShapeButton06 As Controls.ButtonNC
    Friend WithEvents ShapeButton07 As Controls.ButtonNC
    Friend WithEvents ShapeButton08 As Controls.ButtonNC
    Friend WithEvents ShapeButton09 As Controls.ButtonNC
    Friend WithEvents ShapeButton10 As Controls.ButtonNC
    Friend WithEvents ShapeButton11 As Controls.ButtonNC
    Friend WithEvents ShapeButton12 As Controls.ButtonNC
    Friend WithEvents ShapeButton13 As Controls.ButtonNC
    Friend WithEvents ShapeButton14 As Controls.ButtonNC
    Friend WithEvents ShapeButton15 As Controls.ButtonNC
    Friend WithEvents ShapeButton16 As Controls.ButtonNC
    Friend WithEvents ShapeButton17 As Controls.ButtonNC
    Friend WithEvents ShapeButton18 As Controls.ButtonNC
    Friend WithEvents ShapeButton19 As Controls.ButtonNC
    Friend WithEvents ShapeButton20 As Controls.ButtonNC
    Friend WithEvents ShapeButton21 As Controls.ButtonNC
    Friend WithEvents ShapeButton22 As Controls.ButtonNC
    Friend WithEvents ShapeButton23 As Controls.ButtonNC
    Friend WithEvents ShapeButton24 As Controls.ButtonNC
    Friend WithEvents ShapeButton25 As Controls.ButtonNC
    Friend WithEvents ShapeButton26 As Controls.ButtonNC
    Friend WithEvents ShapeButton27 As Controls.ButtonNC
    Friend WithEvents ShapeButton28 As Controls.ButtonNC
    Friend WithEvents ShapeButton29 As Controls.ButtonNC
    Friend WithEvents ShapeButton30 As Controls.ButtonNC
    Friend WithEvents ShapeButton31 As Controls.ButtonNC
    Friend WithEvents ShapeButton32 As Controls.ButtonNC
    Friend WithEvents ShapeButton33 As Controls.ButtonNC
    Friend WithEvents ShapeButton34 As Controls.ButtonNC
    Friend WithEvents ShapeButton35 As Controls.ButtonNC
    Friend WithEvents ShapeButton36 As Controls.ButtonNC
    Friend WithEvents ShapeButton37 As Controls.ButtonNC
    Friend WithEvents ShapeButton38 As Controls.ButtonNC
    Friend WithEvents ShapeButton39 As Controls.ButtonNC
End Class
End Namespace
