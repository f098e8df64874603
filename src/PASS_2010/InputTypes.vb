' Declares a spreadsheet data direction enum and a serializable structure describing a probability
' calculation: a distribution name, help id, and label and value string arrays for parameters and
' for regular and inverse inputs and outputs.
Namespace PASS_2010
''' <summary>
''' Output is implicitly 0 and Input is 1, so an unassigned value reads as Output.
''' </summary>
Public Enum SpreadsheetDataType
    Output
    Input
End Enum

''' <summary>
''' The Num counts are stored apart from the arrays, so nothing here keeps a count equal to its
''' array's length.
''' </summary>
<Serializable()> _
Friend Structure ProbCalcType
    Dim HelpId As Integer
    Dim DistName As String
    Dim NumDistParms As Integer
    Dim DistParmLabel() As String
    Dim DistParmValue() As String
    Dim NumRegInputs As Integer
    Dim RegInLabel() As String
    Dim RegInValue() As String
    Dim NumRegOutputs As Integer
    Dim RegOutLabel() As String
    Dim NumInvInputs As Integer
    Dim InvInLabel() As String
    Dim InvInValue() As String
    Dim NumInvOutputs As Integer
    Dim InvOutLabel() As String
End Structure
End Namespace
