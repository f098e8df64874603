Namespace PASS_2010
Partial Class PassFrm
    Inherits System.Windows.Forms.Form

    Public WithEvents P_163_RegPoisson As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator39 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents P_025_RegLinearCI As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Survival As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_001_SurvLogrankLakHR As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_002_SurvLogrankLakMedianST As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_003_SurvLogrankLakPropSurv As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_004_SurvLogrankLakMortality As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator40 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents P_135_SurvLogrankFreedman As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_119_SurvLogrankLachinFoulkes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator41 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents P_005_SurvLogrankNI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator42 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents P_141_SurvLogrankGroupSeq As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator43 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents P_161_SurvCoxReg As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_164_SurvExpMeansOne As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_165_SurvExpMeansTwo As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_ROC As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_158_ROCOne As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_159_ROCTwo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuVariances As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Variances_OneSD As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_012_VarSDOneCISD As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_013_VarSDOneCIRE As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_018_VarSDOneCITol As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuVariancesOneVariance As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_142_VarsOneIneq As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator44 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents P_019_VarsOneCIVar As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_020_VarsOneCIRE As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_021_VarsOneCITol As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuVariancesTwoVariances As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_143_VarsTwoIneq As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator45 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents P_014_VarsTwoCIRatioVars As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_015_VarsTwoCIRatioRE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuDoe As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_042_DOERandLists As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator46 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents DoeBibd As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_034_DOEDOpt As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_035_DOEDesGen As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_028_DOEFF As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_030_DOELatSq As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_031_DOERespSurf As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_032_DOEScreen As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_033_DOETaguchi As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_027_DOETwoLevel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DoeGroup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PanelMenuStrip As Global.Controls.PanelNC
    Friend WithEvents ContextMenuStripLeftButtons As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents Label7 As Global.Controls.LabelNC
    Friend WithEvents ComboBox As Global.Controls.ComboBoxNC


    Friend WithEvents SearchButton As Global.Controls.ButtonOrange

End Class
End Namespace
