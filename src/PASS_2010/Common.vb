Namespace PASS_2010.Common
''' <summary>
''' Markers read by the kappa routines (BoundsCalculator): a term list holding Thetas names
''' spreadsheet columns instead of typed values.
''' </summary>
Module Mtr
    Public Const Thetas As String = "Thetas"
End Module

''' <summary>
''' Direction of the step search for the kappa correlation: Rho steps up while the difference is
''' negative, Power steps down.
''' </summary>
Enum SearchType
    Rho = 0
    Power = 1
End Enum
End Namespace
