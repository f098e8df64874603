Namespace Charting
''' <summary>
''' Numbered slots 1 through variableCount are used; slot 0 of each array is left unset.
''' </summary>
Friend NotInheritable Class ColumnTable
    Friend FirstIndex As Integer          'SpreadsheetNumber
    Friend RowCount As Integer             'WWIWVsheetnumber
    Friend LastIndex As Integer            '# of Data Fields for each sheet
    Friend SheetIndex As Integer                   'startingColumn  ' where we start to output columns - usually 1
    Friend DataRowCount As Integer            'row counter
    Friend ColumnTypes() As Integer 'KeptFixedCells
    Friend ColumnWidths() As Single    'KeptWidth
    Friend ColumnNames() As String        'Header
    Friend UpperColumnNames() As String     'HeaderUCase
    Friend CellValues(,) As Object         'Cell
    Friend DataType As PASS_2010.SpreadsheetDataType             'CellType
    Friend HasHeader As Boolean             'VariableUp
    Friend MaxColumn As Integer            'GroupOtherClass - # columns to group with class
    Sub New(ByVal sheetNumber As Integer, ByVal variableCount As Integer)
        DataType = DataType


        FirstIndex = sheetNumber
        LastIndex = variableCount
        ReDim ColumnNames(variableCount)
        ReDim UpperColumnNames(variableCount)
        ' Columns get default names "Variable 1", "Variable 2" and so on. The exporter compares
        ' names against this pattern to find columns the user renamed.
        For h As Integer = 1 To variableCount
            ColumnNames(h) = "Variable " & h
            UpperColumnNames(h) = UCase(ColumnNames(h))
        Next
    End Sub
End Class
End Namespace
