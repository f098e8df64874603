Namespace PASS_2010
Partial Class PanelFrm
    Inherits System.Windows.Forms.Form

    Public WithEvents P_143_VarsTwoIneq As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator45 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents P_014_VarsTwoCIRatioVars As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_015_VarsTwoCIRatioRE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuDoe As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_042_DOERandLists As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator46 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents P_029_DOEBIBD As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_034_DOEDOpt As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_035_DOEDesGen As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_028_DOEFF As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_030_DOELatSq As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_031_DOERespSurf As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_032_DOEScreen As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_033_DOETaguchi As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_027_DOETwoLevel As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_043_MeansTwoIndGroupSeqSim As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_045_MeansTwoIndGroupSeqSimNorm As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_044_MeansTwoIndGroupSeqSimNI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PanelMenuStrip As Global.Controls.PanelNC
    Friend WithEvents Panel7 As Global.Controls.PanelNC
    Friend WithEvents PanelGrayBack As Global.Controls.PanelNC
    Friend WithEvents ToolStripSeparator57b As System.Windows.Forms.ToolStripSeparator
    Public WithEvents P_037_PropsOneIneqNZNullDiffs As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_036_PropsOneIneqNZNullProps As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_038_PropsOneIneqNZNullRatios As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_039_PropsOneIneqNZNullOR As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator58 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents P_145_PropsTwoCRDNonzeroNullProps As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_146_PropsTwoCRDNonzeroNullDiffs As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_147_PropsTwoCRDNonzeroNullRatios As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator59 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents P_148_MeansOneNonZeroNullDiffs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator60 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents P_149_MeansTwoIndNonZeroNullDiffs As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_150_MeansTwoIndNonZeroNullRatios As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_151_MeansTwo2x2CrossNonZeroNullDiffs As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_152_MeansTwo2x2CrossNonZeroNullRatios As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator61 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents P_153_MeansTwoHigherCrossNonzeroNullDiffs As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_154_MeansTwoHigherCrossNonzeroNullRatios As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator62 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents P_046_PropsTwoGSTSim As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator51 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents P_047_PropsTwoGSTSimDiffs As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_048_PropsTwoGSTSimRatios As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_049_PropsTwoGSTSimORs As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_050_PropsTwoGSTNISim As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_051_PropsTwoGSTNISimDiffs As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_052_PropsTwoGSTNISimRatios As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_053_PropsTwoGSTNISimORs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator52 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator53b As System.Windows.Forms.ToolStripSeparator
    Public WithEvents P_054_PropsTwoGSTNonZeroSim As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_055_PropsTwoGSTNonZeroSimDiffs As System.Windows.Forms.ToolStripMenuItem
End Class
End Namespace
