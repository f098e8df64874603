Namespace PASS_Statistics
Partial Public NotInheritable Class PassFrm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
    ''' <summary>
    ''' The Windows Forms designer rewrites these declarations whenever the form is edited in it, so
    ''' hand edits here can be lost.
    ''' </summary>
    Friend WithEvents toolStripSeparator63 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' Public exposes these items outside the assembly, unlike the Friend fields. WithEvents ties
    ''' every Handles clause to the field itself, so assigning a different item to it moves those
    ''' handlers to the new item.
    ''' </summary>
    Public WithEvents P_047_PropsTwoGSTSimDiffs As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_048_PropsTwoGSTSimRatios As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_049_PropsTwoGSTSimORs As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_050_PropsTwoGSTNISim As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_051_PropsTwoGSTNISimDiffs As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_052_PropsTwoGSTNISimRatios As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_053_PropsTwoGSTNISimORs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator64 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents toolStripSeparator65 As System.Windows.Forms.ToolStripSeparator

    Public WithEvents P_054_PropsTwoGSTNonZeroSim As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_055_PropsTwoGSTNonZeroSimDiffs As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_056_PropsTwoGSTNonZeroSimRatios As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_057_PropsTwoGSTNonZeroSimORs As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_058_SurvLogrankGroupSeqSimHR As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_059_SurvLogrankGroupSeqSimMedian As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_060_SurvLogrankGroupSeqSimProp As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_061_SurvLogrankGroupSeqSimMortality As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Friend limits this item to the assembly, unlike the Public procedure entries.
    ''' </summary>
    Friend WithEvents menuQc As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_063_QCMeans As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_064_QCVar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents splitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents treeView2 As System.Windows.Forms.TreeView
    ''' <summary>
    ''' The Global prefix resolves Controls from the root namespace, so a Controls namespace nested
    ''' under PASS_Statistics cannot take its place.
    ''' </summary>
    Friend WithEvents panel26 As Global.Controls.PanelNC
    Friend WithEvents collapseButton As Global.Controls.ButtonOrange
    Friend WithEvents expandButton As Global.Controls.ButtonOrange
    Friend WithEvents toolStripSeparator66 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menuViewExpand As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuViewCollapse As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents panel28 As Global.Controls.PanelNC
    Friend WithEvents labelNc1 As Global.Controls.LabelNC
    Public WithEvents Menu_Procedures As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator67 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents P_107_MeansManyANCOVA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents listButton As Global.Controls.ButtonOrange
    Friend WithEvents tilesButton As Global.Controls.ButtonOrange
    Friend WithEvents iconsButton As Global.Controls.ButtonOrange
    Friend WithEvents catFavorites As Global.Controls.ButtonOrange
    Friend WithEvents panelNc2 As Global.Controls.PanelNC
    Friend WithEvents catAll As Global.Controls.ButtonOrange
    Friend WithEvents catRecent As Global.Controls.ButtonOrange
    Friend WithEvents customizeFavorites As Global.Controls.ButtonOrange
    Friend WithEvents panelNc3 As Global.Controls.PanelNC
    Friend WithEvents labelNc2 As Global.Controls.LabelNC
#End Region
End Class
End Namespace
