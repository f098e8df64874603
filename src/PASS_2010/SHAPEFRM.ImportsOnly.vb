Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.CalcEngine
Imports TXTextControl
Imports System.Math
Imports System.Windows.Forms.ListView
Imports Controls

Namespace PASS_2010
Partial Public NotInheritable Class ShapeFrm
    Inherits System.Windows.Forms.Form
End Class
End Namespace
