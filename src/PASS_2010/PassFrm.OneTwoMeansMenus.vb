' Declares, as part of the PassFrm form class, the ToolStripMenuItem fields behind the one-mean
' and two-means menu entries. The fields start as Nothing and carry no logic of their own. Their
' events can only be handled once menu items have been assigned to them.
Imports System
Imports System.Drawing.Color
Imports System.Windows.Forms
Imports Controls


Namespace PASS_2010
Partial Public NotInheritable Class PassFrm
    Inherits System.Windows.Forms.Form

#Region " Local Variables "

    ''' <summary>
    ''' Friend keeps these fields visible only within the assembly. WithEvents hooks any method with
    ''' a Handles clause on the field when an item is assigned, and unhooks it when the field is
    ''' reassigned.
    ''' </summary>
    Friend WithEvents MenuItem01 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuMeans As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuMeansOneMean As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Public lets any code holding a PassFrm reference reach these items, unlike the Friend fields
    ''' above.
    ''' </summary>
    Public WithEvents P_109_MeansOneIneqDiffs As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_198_MeansOneIneqSim As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_164_MeansOneIneqExp As System.Windows.Forms.ToolStripMenuItem

    Public WithEvents P_292_MeansOneIneqMicro As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_204_MeansOneNI As System.Windows.Forms.ToolStripMenuItem

    Public WithEvents P_007_MeansOneCI As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_006_MeansOneCITol As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Reassigning one of these fields moves its Handles-based handlers to the new item, so the old
    ''' item stops triggering them.
    ''' </summary>
    Friend WithEvents MenuMeansTwoMeans As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuMeansTwoMeansIndependent As System.Windows.Forms.ToolStripMenuItem

    Public WithEvents P_110_MeansTwoIndIneqDiffs As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_202_MeansTwoIndIneqDiffsSim As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_251_MeansTwoIndIneqRatios As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_165_MeansTwoIndIneqExp As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_293_MeansTwoIndIneqMicro As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_291_MeansTwoIndIneqRM As System.Windows.Forms.ToolStripMenuItem

    Public WithEvents P_205_MeansTwoIndNIDiffs As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_250_MeansTwoIndNIRatios As System.Windows.Forms.ToolStripMenuItem


#End Region

End Class
End Namespace
