' Declares menu items on the main form as fields of this partial class, so every other part of the
' same class can use them. Each field is declared WithEvents, so handler methods elsewhere in the
' class can attach to its events with Handles clauses. Assigning a new item to one of these fields
' moves those handler bindings to the new item.
Imports System.Drawing.Printing
Imports FarPoint
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model

Imports TXTextControl


Namespace PASS_2010
Partial Public NotInheritable Class PassFrm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Public lets code outside the form reach these items. The numbers in the names are not in
    ''' declaration order (043, 045, 044), so refer to an item by its name rather than its position.
    ''' </summary>
    Public WithEvents P_043_MeansTwoIndGroupSeqSim As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_045_MeansTwoIndGroupSeqSimNorm As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_044_MeansTwoIndGroupSeqSimNI As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_036_PropsOneIneqNZNullProps As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_037_PropsOneIneqNZNullDiffs As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_038_PropsOneIneqNZNullRatios As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_039_PropsOneIneqNZNullOR As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_145_PropsTwoCRDNonzeroNullProps As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_146_PropsTwoCRDNonzeroNullDiffs As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_147_PropsTwoCRDNonzeroNullRatios As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_148_MeansOneNonZeroNullDiffs As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_149_MeansTwoIndNonZeroNullDiffs As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_150_MeansTwoIndNonZeroNullRatios As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_151_MeansTwo2x2CrossNonZeroNullDiffs As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_152_MeansTwo2x2CrossNonZeroNullRatios As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_153_MeansTwoHigherCrossNonzeroNullDiffs As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_154_MeansTwoHigherCrossNonzeroNullRatios As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_046_PropsTwoGSTSim As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Friend limits these three items to code in the same assembly, unlike the Public items above.
    ''' </summary>
    Friend WithEvents FirstMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SecondMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ThirdMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
End Namespace
