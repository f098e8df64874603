' Declares menu-item fields on a partial Windows Forms class. Every field is WithEvents, so
' methods elsewhere in the class can bind to their events with Handles clauses. No item is created
' or arranged here. Each field stays Nothing until it is assigned, and its handlers only fire once
' an item is assigned and raises events.
Namespace PASS_2010
Partial Public NotInheritable Class PassFrm
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Because the field is WithEvents, assigning a different item detaches Handles-clause handlers
	''' from the old item and attaches them to the new one. Setting it to Nothing leaves the
	''' handlers attached to no item.
	''' </summary>
	Public WithEvents P_245_MeansTwoIndEquivDiffs As ToolStripMenuItem
	Public WithEvents P_203_MeansTwoIndEquivDiffsSim As ToolStripMenuItem
	Public WithEvents P_249_MeansTwoIndEquivRatios As ToolStripMenuItem
	Public WithEvents P_011_MeansTwoIndCI As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents P_010_MeansTwoIndCITol As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents P_129_MeansTwoIndCRD As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents P_139_MeansTwoIndGroupSeq As System.Windows.Forms.ToolStripMenuItem
	''' <summary>
	''' Menu_ fields are declared among the P_ items, but declaration order does not nest anything.
	''' A menu hierarchy exists only where items are added to a parent's item collection.
	''' </summary>
	Public WithEvents Menu_Means_TwoMeans_Correlated As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents P_155_MeansTwoPairedIneqDiffs As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents P_200_MeansTwoPairedIneqDiffsSim As ToolStripMenuItem
	Public WithEvents P_292_MeansTwoPairedIneqMicro As ToolStripMenuItem
	Public WithEvents P_204_MeansTwoPairedNI As ToolStripMenuItem
	Public WithEvents P_201_MeansTwoPairedEquivSim As ToolStripMenuItem
	Public WithEvents P_009_MeansTwoPairedCI As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents P_008_MeansTwoPairedCITol As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents Menu_Means_TwoMeans_2x2CrossOver As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents P_206_MeansTwo2x2CrossIneqDiffs As ToolStripMenuItem
	Public WithEvents P_252_MeansTwo2x2CrossIneqRatios As ToolStripMenuItem
	Public WithEvents P_207_MeansTwo2x2CrossNIDiffs As ToolStripMenuItem
	Public WithEvents P_248_MeansTwo2x2CrossNIRatios As ToolStripMenuItem
	Public WithEvents P_246_MeansTwo2x2CrossEquivDiffs As ToolStripMenuItem
	Public WithEvents P_247_MeansTwo2x2CrossEquivRatios As ToolStripMenuItem
	Public WithEvents Menu_Means_TwoMeans_CrossHigherOrder As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents P_258_MeansTwoHigherCrossNiDiffs As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents P_259_MeansTwoHigherCrossNIRatios As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents P_256_MeansTwoHigherCrossEquivDiffs As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents P_257_MeansTwoHigherCrossEquivRatios As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents Menu_Means_ManyMeans As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents P_117_MeansManyOneWayANOVA As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents P_241_MeansManyOneWayANOVASim As ToolStripMenuItem
	Public WithEvents P_124_MeansManyFEANOVA As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents P_125_MeansManyRBANOVA As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents P_166_MeansManyRMANOVA As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents P_157_MeansManyMCs As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents P_242_MeansManyPairwiseSim As ToolStripMenuItem
	Public WithEvents P_243_MeansManyVsCntrlSim As ToolStripMenuItem
	Public WithEvents P_244_MeansManyMultContrastsSim As ToolStripMenuItem
	Public WithEvents P_288_MixedModels As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents Menu_Means_Microarray As System.Windows.Forms.ToolStripMenuItem
	''' <summary>
	''' This field and P_292_MeansTwoPairedIneqMicro share a numeric prefix but are separate fields.
	''' Each holds its own item and has its own event bindings.
	''' </summary>
	Public WithEvents P_292_MicroOneSamplePaired As ToolStripMenuItem
	Public WithEvents P_293_MicroTwoSample As ToolStripMenuItem
	Public WithEvents Menu_Means_Multivariate As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents P_169_MultiHotelT2 As ToolStripMenuItem
	Public WithEvents P_167_MultiMANOVA As ToolStripMenuItem
	''' <summary>
	''' Friend, unlike the Public fields, limits access to this assembly. Event wiring through
	''' WithEvents works the same way.
	''' </summary>
	Friend WithEvents MenuMeansSimulation As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents P_199_SimDataSimulator As ToolStripMenuItem
	''' <summary>
	''' Like every field here, this one is Nothing until assigned, so any handler bound to it cannot
	''' run before then.
	''' </summary>
	Public WithEvents P_198_SimMeansOneIneqDiffs As ToolStripMenuItem
End Class
End Namespace
