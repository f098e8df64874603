' Declares the shape form's controls as WithEvents fields: labels, combo boxes, bordered panels, a
' split container, underlines, a tooltip, a context menu with its items, and a notes text box.
' Being WithEvents, each field binds any Handles clause in the class to the instance it currently
' holds, and reassigning it moves that binding to the new control.
Namespace PASS_2010
Partial Public NotInheritable Class ShapeFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents TitleLabel As Controls.LabelNC
    Friend WithEvents ShapeLabel As Controls.LabelNC
    Friend WithEvents ValueLabel As Controls.LabelNC
    Friend WithEvents OuterBorderPanel As Controls.PanelBlueBorder
    Friend WithEvents UnitComboBox As Controls.ComboBoxNC
    Friend WithEvents ScaleComboBox As Controls.ComboBoxNC
    Friend WithEvents CaptionLabel As Controls.LabelNC
    ''' <summary>
    ''' A SplitContainer shows children through its Panel1 and Panel2, so controls are added to
    ''' those panels rather than to the container itself.
    ''' </summary>
    Friend WithEvents MainSplitContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents InnerBorderPanel As Controls.PanelBlueBorder
    Friend WithEvents SideBorderPanel As Controls.PanelBlueBorder
    Friend WithEvents FooterPanel As Controls.PanelNC
    Friend WithEvents TitleUnderline As Controls.HeadingUnderline
    Friend WithEvents SectionUnderline As Controls.HeadingUnderline
    Friend WithEvents StyleComboBox As Controls.ComboBoxNC
    Friend WithEvents ColorComboBox As Controls.ComboBoxNC
    ''' <summary>
    ''' One ToolTip component serves many controls; each control's text is set through SetToolTip.
    ''' </summary>
    Friend WithEvents HelpToolTip As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' Menu items appear only once added to this strip's Items collection.
    ''' </summary>
    Friend WithEvents GridContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents OpenMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CloseMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UndoMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RedoMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CutMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectAllMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NotesTextBox As Controls.TextBoxNC
    End Class
End Namespace
