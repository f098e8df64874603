Namespace PASS_Statistics
Partial Public Class PanelFrm
    Inherits System.Windows.Forms.Form

#Region " Procedure MNU_MEANS "
    ''' <summary>
    ''' WithEvents lets any Sub with a Handles clause on these fields receive their events, so
    ''' renaming a field breaks those clauses. Assigning a new item to a field moves those
    ''' subscriptions to the new item.
    ''' </summary>
    Public WithEvents P_109_MeansOneIneqDiffs As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_198_MeansOneIneqSim As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_164_MeansOneIneqExp As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_292_MeansOneIneqMicro As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Separators are Friend, so only this assembly can reach them, while the Public procedure
    ''' items are also reachable from other assemblies.
    ''' </summary>
    Friend WithEvents toolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents P_204_MeansOneNI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents P_007_MeansOneCI As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_006_MeansOneCITol As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' These two submenu fields are Friend, unlike the Public correlated, 2x2 cross-over and
    ''' higher-order submenu fields below.
    ''' </summary>
    Friend WithEvents menuMeansTwoMeans As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuMeansTwoMeansIndependent As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_110_MeansTwoIndIneqDiffs As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_202_MeansTwoIndIneqDiffsSim As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_251_MeansTwoIndIneqRatios As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_165_MeansTwoIndIneqExp As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_293_MeansTwoIndIneqMicro As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_291_MeansTwoIndIneqRM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents P_205_MeansTwoIndNIDiffs As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_250_MeansTwoIndNIRatios As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents P_245_MeansTwoIndEquivDiffs As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_203_MeansTwoIndEquivDiffsSim As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_249_MeansTwoIndEquivRatios As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents P_011_MeansTwoIndCI As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_010_MeansTwoIndCITol As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents P_129_MeansTwoIndCRD As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_139_MeansTwoIndGroupSeq As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Means_TwoMeans_Correlated As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_155_MeansTwoPairedIneqDiffs As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_200_MeansTwoPairedIneqDiffsSim As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' This shares the 292 prefix with P_292_MeansOneIneqMicro but is a separate field with its own
    ''' events.
    ''' </summary>
    Public WithEvents P_292_MeansTwoPairedIneqMicro As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' This shares the 204 prefix with P_204_MeansOneNI but is a separate field with its own
    ''' events.
    ''' </summary>
    Public WithEvents P_204_MeansTwoPairedNI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents P_201_MeansTwoPairedEquivSim As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents P_009_MeansTwoPairedCI As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_008_MeansTwoPairedCITol As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Means_TwoMeans_2x2CrossOver As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_206_MeansTwo2x2CrossIneqDiffs As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_252_MeansTwo2x2CrossIneqRatios As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents P_207_MeansTwo2x2CrossNIDiffs As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_248_MeansTwo2x2CrossNIRatios As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents P_246_MeansTwo2x2CrossEquivDiffs As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_247_MeansTwo2x2CrossEquivRatios As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Means_TwoMeans_CrossHigherOrder As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_258_MeansTwoHigherCrossNiDiffs As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_259_MeansTwoHigherCrossNIRatios As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents P_256_MeansTwoHigherCrossEquivDiffs As System.Windows.Forms.ToolStripMenuItem
#End Region

End Class
End Namespace
