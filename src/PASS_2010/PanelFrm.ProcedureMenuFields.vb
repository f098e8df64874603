' Declares the menu-item fields of the panel form as one part of the partial PanelFrm class. Each
' field only holds a reference and stays Nothing until other code of the form assigns a
' ToolStripMenuItem to it. Because every field is WithEvents, any method of the class that names a
' field in a Handles clause is attached to that item's events when the field is assigned. It is
' detached again when the field is replaced or set to Nothing.
#Region "Imports"

Imports RENLEVO
Imports Microsoft.VisualBasic.PowerPacks
Imports System.Windows.Forms
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win
Imports FarPoint.Win.Spread.Model
Imports TXTextControl
Imports System.Drawing.Printing
Imports System.Math

#End Region

Namespace PASS_2010
Partial Public NotInheritable Class PanelFrm
    Inherits System.Windows.Forms.Form

#Region "Variables"

    'Menus
    Public WithEvents P_243_SimMCsVsCntrl As ToolStripMenuItem
    Public WithEvents P_244_SimMultContrasts As ToolStripMenuItem
    Public WithEvents P_289_SimNormality As ToolStripMenuItem
    Public WithEvents P_289_NormalitySim As ToolStripMenuItem
    ''' <summary>
    ''' Friend, unlike the Public fields around it, lets only code in the same assembly reach this
    ''' item.
    ''' </summary>
    Friend WithEvents MenuCorrelation As ToolStripMenuItem
    Public WithEvents P_120_CorrOne As ToolStripMenuItem
    Public WithEvents P_121_CorrTwo As ToolStripMenuItem
    Public WithEvents P_128_CorrIntraclass As ToolStripMenuItem
    Public WithEvents P_041_CorrKappa As ToolStripMenuItem
    Public WithEvents P_254_CorrCoefAlphaOne As ToolStripMenuItem
    Public WithEvents P_255_CorrCoefAlphaTwo As ToolStripMenuItem
    Public WithEvents P_026_CorrOneCI As ToolStripMenuItem
    'Regression
    Public WithEvents Menu_Regression As ToolStripMenuItem
    ''' <summary>
    ''' Shares its number prefix with P_161_SurvCoxReg under Survival, but the two are separate
    ''' fields, so a Handles clause naming one is not run for events of the other.
    ''' </summary>
    Public WithEvents P_161_RegCox As ToolStripMenuItem
    Public WithEvents P_133_RegLinear As ToolStripMenuItem
    Public WithEvents P_123_RegLogistic As ToolStripMenuItem
    Public WithEvents P_122_RegMultiple As ToolStripMenuItem
    Public WithEvents P_163_RegPoisson As ToolStripMenuItem
    Public WithEvents P_025_RegLinearCI As ToolStripMenuItem
    'Survival
    Public WithEvents Menu_Survival As ToolStripMenuItem
    Public WithEvents P_001_SurvLogrankLakHR As ToolStripMenuItem
    Public WithEvents P_002_SurvLogrankLakMedianST As ToolStripMenuItem
    Public WithEvents P_003_SurvLogrankLakPropSurv As ToolStripMenuItem
    Public WithEvents P_004_SurvLogrankLakMortality As ToolStripMenuItem
    Public WithEvents P_135_SurvLogrankFreedman As ToolStripMenuItem
    Public WithEvents P_119_SurvLogrankLachinFoulkes As ToolStripMenuItem
    Public WithEvents P_005_SurvLogrankNI As ToolStripMenuItem
    Public WithEvents P_141_SurvLogrankGroupSeq As ToolStripMenuItem
    Public WithEvents P_161_SurvCoxReg As ToolStripMenuItem
    Public WithEvents P_164_SurvExpMeansOne As ToolStripMenuItem
    Public WithEvents P_165_SurvExpMeansTwo As ToolStripMenuItem
    'Models of ROC
    Public WithEvents Menu_ROC As ToolStripMenuItem
    Public WithEvents P_158_ROCOne As ToolStripMenuItem
    Public WithEvents P_159_ROCTwo As ToolStripMenuItem
    'Variances
    Friend WithEvents MenuVariances As ToolStripMenuItem
    Public WithEvents Menu_Variances_OneSD As ToolStripMenuItem
    Public WithEvents P_012_VarSDOneCISD As ToolStripMenuItem
    Public WithEvents P_013_VarSDOneCIRE As ToolStripMenuItem
    Public WithEvents P_018_VarSDOneCITol As ToolStripMenuItem
    Friend WithEvents MenuVariancesOneVariance As ToolStripMenuItem
    Public WithEvents P_142_VarsOneIneq As ToolStripMenuItem
    Public WithEvents P_019_VarsOneCIVar As ToolStripMenuItem
    Public WithEvents P_020_VarsOneCIRE As ToolStripMenuItem
    Public WithEvents P_021_VarsOneCITol As ToolStripMenuItem
    ''' <summary>
    ''' Like MenuVariancesOneVariance, this group field is Friend while Menu_Variances_OneSD is
    ''' Public, so of these three only Menu_Variances_OneSD can be reached from outside the
    ''' assembly.
    ''' </summary>
    Friend WithEvents MenuVariancesTwoVariances As ToolStripMenuItem

#End Region

End Class
End Namespace
