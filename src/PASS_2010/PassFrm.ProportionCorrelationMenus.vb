' Declares three menu item fields on the partial main form, marked WithEvents so that methods of
' the class can bind to their events through Handles clauses.
Option Strict Off
Option Explicit On

Imports System
Imports NCSS
Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model

Namespace PASS_2010
Partial Public NotInheritable Class PassFrm
	Inherits System.Windows.Forms.Form
#Region "Menu"
    ''' <summary>
    ''' Friend access lets any code in the same assembly reach these items directly.
    ''' </summary>
    Friend WithEvents menuProportionsTwoCrDesign As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuProportionsMultiple As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuCorrelation As System.Windows.Forms.ToolStripMenuItem
#End Region

End Class
End Namespace
