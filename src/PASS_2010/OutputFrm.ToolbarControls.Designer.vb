Namespace PASS_2010
Partial Class OutputFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents recentMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolBarPanel As Global.Controls.PanelNC
    Friend WithEvents saveButton As Global.Controls.ButtonOrange
    Friend WithEvents printButton As Global.Controls.ButtonOrange
    Friend WithEvents findButton As Global.Controls.ButtonOrange
    Friend WithEvents nextPageButton As Global.Controls.ButtonOrange
    Friend WithEvents prevPageButton As Global.Controls.ButtonOrange
    Friend WithEvents copyButton As Global.Controls.ButtonOrange
    Friend WithEvents passHomeButton As Global.Controls.ButtonOrange
    Friend WithEvents pdfButton As Global.Controls.ButtonOrange
    Friend WithEvents helpButton As Global.Controls.ButtonOrange
    Friend WithEvents splitContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents sectionTreeView As System.Windows.Forms.TreeView
    Private WithEvents rulerBar As TXTextControl.RulerBar
    Friend WithEvents showBookmarksButton As Global.Controls.ButtonOrange
    Friend WithEvents zoomTrackBar As System.Windows.Forms.TrackBar
    Friend WithEvents statusBarPanel As Global.Controls.PanelNC
    Friend WithEvents zoomMinusButton As Global.Controls.ButtonNC
    Friend WithEvents zoomPlusButton As Global.Controls.ButtonNC
    Friend WithEvents panel9 As Global.Controls.PanelNC
    Friend WithEvents expandOutNavButton As Global.Controls.ButtonOrange
    Friend WithEvents label7 As Global.Controls.LabelNC
    Friend WithEvents collapseOutNavButton As Global.Controls.ButtonOrange
    Friend WithEvents closeOutNavButton As Global.Controls.ButtonOrange
    Friend WithEvents fillWindowButton2 As Global.Controls.ButtonOrange
End Class
End Namespace
