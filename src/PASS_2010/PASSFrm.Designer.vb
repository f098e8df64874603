Namespace PASS_2010
Partial Class PassFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents P_202_SimMeansTwoIneqDiffs As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_200_SimMeansPairedIneq As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator18 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents P_203_SimMeansTwoEquivDiffs As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_201_SimMeansPairedEquiv As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator19 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents P_241_SimOneWayANOVA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator20 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents P_242_SimPairwiseMCs As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_243_SimMCsVsCntrl As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_244_SimMultContrasts As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator21 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents P_289_SimNormality As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents P_289_NormalitySim As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuProportions As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Proportions_OneProportion As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_188_PropsOneIneqProps As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_208_PropsOneIneqDiffs As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_209_PropsOneIneqRatios As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_210_PropsOneIneqORs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator22 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents P_189_PropsOneNIProps As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_211_PropsOneNIDiffs As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_212_PropsOneNIRatios As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_213_PropsOneNIORs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator23 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents P_190_PropsOneEquivProps As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_214_PropsOneEquivDiffs As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_215_PropsOneEquivRatios As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_216_PropsOneEquivORs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator24 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents P_016_PropsOneCI As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_132_PropsOnePMS As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Proportions_OnePropMultipleLooks As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_160_PropsOneMultLooksSingle As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_134_PropsOneMultLooksTwo As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_162_PropsOneMultLooksThree As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuProportionsTwoIndependent As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_192_PropsTwoIneqProps As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_217_PropsTwoIneqDiffs As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_218_PropsTwoIneqRatios As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_219_PropsTwoIneqORs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator25 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents P_140_PropsTwoGST As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_253_PropsTwoIneqStrat As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator26 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents P_191_PropsTwoIneqPropsOffset As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_220_PropsTwoIneqDiffsOffset As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_221_PropsTwoIneqRatiosOffset As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_222_PropsTwoIneqORsOffset As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator27 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents P_296_PropsTwoIneqPropsRM As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_295_PropsTwoIneqORsRM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator28 As System.Windows.Forms.ToolStripSeparator

End Class
End Namespace
