Imports System.ComponentModel

Namespace PASS_2010
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public NotInheritable Class ChiSquareFrm
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
        StartPosition = System.Windows.Forms.FormStartPosition.Manual
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    Friend WithEvents _panelFormBack1 As Controls.PanelFormBack
    Friend WithEvents _panelNC1 As Controls.PanelNC
    Friend WithEvents _btnClose As Controls.ButtonNC
    Friend WithEvents _splitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents _panelBlueBorder1 As Controls.PanelBlueBorder
    Friend WithEvents _panelNC5 As Controls.PanelNC
    Friend WithEvents _panelNC6 As Controls.PanelNC
    Friend WithEvents _panelBlueBorder3 As Controls.PanelBlueBorder
    Friend WithEvents _tabControlNC1 As Controls.TabControlNC
    Friend WithEvents _tabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents _tabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents _panelChiSquareStuff As Controls.PanelHeadingUnderlineTop
    Friend WithEvents _panelBlueBorder2 As Controls.PanelBlueBorder
    Friend WithEvents _fpSpread1 As FarPoint.Win.Spread.FpSpread
    Friend WithEvents _fpSpread1Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents _tb2WayN As Controls.TextBoxNC
    Friend WithEvents _tb2WayCols As Controls.TextBoxNC
    Friend WithEvents _tb2WayProbLevel As Controls.TextBoxNC
    Friend WithEvents _tb2WayEffectSize As Controls.TextBoxNC
    Friend WithEvents _tb2WayDf As Controls.TextBoxNC
    Friend WithEvents _tb2WayChiSquare As Controls.TextBoxNC
    Friend WithEvents _labelNC3 As Controls.LabelNC
    Friend WithEvents _btn2WayResetTable As Controls.ButtonNC
    Friend WithEvents _tb2WayRows As Controls.TextBoxNC
    Friend WithEvents _labelNC9 As Controls.LabelNC
    Friend WithEvents _labelNC8 As Controls.LabelNC
    Friend WithEvents _labelNC7 As Controls.LabelNC
    Friend WithEvents _labelNC6 As Controls.LabelNC
    Friend WithEvents _labelNC5 As Controls.LabelNC
    Friend WithEvents _labelNC4 As Controls.LabelNC
    Friend WithEvents _contextEditChiSquare As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents _chiSquareMenuUndo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _chiSquareMenuRedo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _chiSquareMenuSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _chiSquareMenuCut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemTwo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemThree As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SeparatorOne As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuItemFour As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemFive As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ButtonOne As Controls.ButtonNC
    Friend WithEvents GridHeadingPanel As Controls.PanelHeadingUnderlineTop
    Friend WithEvents GridBorderPanel As Controls.PanelBlueBorder
    Friend WithEvents SpreadSheet As FarPoint.Win.Spread.FpSpread
    Friend WithEvents SheetView As FarPoint.Win.Spread.SheetView
    Friend WithEvents ButtonTwo As Controls.ButtonNC
    Friend WithEvents LabelOne As Controls.LabelNC
    Friend WithEvents PanelOne As Controls.PanelNC
    Friend WithEvents PanelTwo As Controls.PanelNC
    Friend WithEvents SpinBox As Controls.SpinBoxNC
    Friend WithEvents ButtonThree As Controls.ButtonNC
    Friend WithEvents TextBoxOne As Controls.TextBoxNC
    Friend WithEvents LabelTwo As Controls.LabelNC
    Friend WithEvents TextBoxTwo As Controls.TextBoxNC
    Friend WithEvents TextBoxThree As Controls.TextBoxNC
    Friend WithEvents TextBoxFour As Controls.TextBoxNC
    Friend WithEvents TextBoxFive As Controls.TextBoxNC
    Friend WithEvents LabelThree As Controls.LabelNC
    Friend WithEvents LabelFour As Controls.LabelNC
    Friend WithEvents LabelFive As Controls.LabelNC
    Friend WithEvents LabelSix As Controls.LabelNC
    Friend WithEvents TextBoxSix As Controls.TextBoxNC
    Friend WithEvents LabelSeven As Controls.LabelNC
    Friend WithEvents SheetContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents MenuItemSix As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemSeven As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _multMenuSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _multMenuCut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _multMenuCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _multMenuPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _multMenuSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _multMenuDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _multMenuReset As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _richTextBoxNotes As System.Windows.Forms.RichTextBox
    Friend WithEvents _panelHelp As Controls.PanelNC
    Friend WithEvents _btnPdf As Controls.ButtonOrange
    Friend WithEvents _btnHelp As Controls.ButtonOrange
    Friend WithEvents _btnAddToFav As Controls.ButtonOrange

    Private _lastRowIndex As Integer
    Private _isLoaded As Boolean
    Private _lastColumnIndex As Integer
    Private _initialSplitterDistance As Integer
    Private _lastSelectionIndex As Integer
    Friend IsDirty As Boolean
End Class
End Namespace
