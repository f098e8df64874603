Option Strict Off
Option Explicit On

Imports System
Imports NCSS
Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model

Namespace PASS_Statistics
Partial Public NotInheritable Class PassFrm
	Inherits System.Windows.Forms.Form
#Region "Menu"
	''' <summary>
	''' Every field here is declared WithEvents, so any Handles clause naming it follows whatever
	''' instance the field holds; assigning a different item moves those handlers to it. Declaration
	''' order does not set where an entry appears: a ToolStrip lists items in the order they were
	''' added to the parent's Items collection.
	''' </summary>
	Friend WithEvents toolStripSeparator28 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents P_193_PropsTwoNIProps As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_223_PropsTwoNIDiffs As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_224_PropsTwoNIRatios As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_225_PropsTwoNIORs As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents toolStripSeparator29 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents P_194_PropsTwoEquivProps As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_226_PropsTwoEquivDiffs As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_227_PropsTwoEquivRatios As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_228_PropsTwoEquivORs As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents toolStripSeparator30 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents P_017_PropsTwoCIProps As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_022_PropsTwoCIDiffs As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_023_PropsTwoCIRatios As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_024_PropsTwoCIORs As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Group headers differ in access. This one and Menu_Regression are Public, while the other
    ''' headers and every separator are Friend, so they can be reached only from within this
    ''' assembly.
    ''' </summary>
    Public WithEvents Menu_Proportions_TwoCorrelated As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_239_PropsTwoCorrIneqDiffs As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_240_PropsTwoCorrIneqORs As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_115_PropsTwoCorrIneqMatchedCC As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents toolStripSeparator31 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents P_235_PropsTwoCorrNIDiffs As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_236_PropsTwoCorrNIRatios As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents toolStripSeparator32 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents P_237_PropsTwoCorrEquivDiffs As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_238_PropsTwoCorrEquivRatios As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuProportionsTwoCrDesign As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_195_PropsTwoCRDIneqProps As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_229_PropsTwoCRDIneqDiffs As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_230_PropsTwoCRDIneqRatios As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents toolStripSeparator33 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents P_196_PropsTwoCRDNIProps As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_231_PropsTwoCRDNIDiffs As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_232_PropsTwoCRDNIRatios As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents toolStripSeparator34 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents P_197_PropsTwoCRDEquivProps As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_233_PropsTwoCRDEquivDiffs As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_234_PropsTwoCRDEquivRatios As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuProportionsMultiple As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_114_PropsMultChiSquare As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_040_PropsMultCATTrend As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The 041 prefix is also used by P_041_CorrKappa in the correlation group. Two separate menu
    ''' items carry it, so a lookup by prefix alone would match both.
    ''' </summary>
    Public WithEvents P_041_PropsMultKappa As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuCorrelation As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_120_CorrOne As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_121_CorrTwo As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents toolStripSeparator36 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents P_128_CorrIntraclass As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' This is the second item with the 041 prefix; the first is P_041_PropsMultKappa under
    ''' multiple proportions.
    ''' </summary>
    Public WithEvents P_041_CorrKappa As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents toolStripSeparator37 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents P_254_CorrCoefAlphaOne As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_255_CorrCoefAlphaTwo As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents toolStripSeparator38 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents P_026_CorrOneCI As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Regression As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_161_RegCox As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_133_RegLinear As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_123_RegLogistic As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents P_122_RegMultiple As System.Windows.Forms.ToolStripMenuItem
#End Region

End Class
End Namespace
