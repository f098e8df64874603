' Dialog that asks for a number of rows and a number of columns and adds them to the given
' spreadsheet through StatTransferBridge. Rows go in one past _sheetData.FirstIndex and columns
' one past _sheetData.LastIndex. The dialog closes with OK only after those inserts.
Namespace PASS_2010
''' <summary>Adds the given numbers of rows and columns to the spreadsheet.</summary>
Public Class AddRowsColsFrm
    Inherits System.Windows.Forms.Form

    Private ReadOnly _sheet As SpreadsheetFrm
    Private ReadOnly _rowsBox As New SpinBoxNC With {.Maximum = 100000, .Location = New Point(90, 10)}
    Private ReadOnly _columnsBox As New SpinBoxNC With {.Maximum = 10000, .Location = New Point(90, 40)}

    Public Sub New(ByVal sheet As SpreadsheetFrm)
        _sheet = sheet
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        ' With a Manual start position, the dialog opens at whatever Location it has when shown,
        ' not centred.
        Me.StartPosition = FormStartPosition.Manual
        Me.ClientSize = New Size(220, 110)
        Me.Text = "Add Rows/Columns"
        Dim okButton As New Button With {.Text = "OK", .Location = New Point(10, 75)}
        Dim cancelButton As New Button With {.Text = "Cancel", .Location = New Point(110, 75), .DialogResult = DialogResult.Cancel}
        ' The OK button has no DialogResult of its own, so the dialog stays open until OnOkClick
        ' has run the inserts and set DialogResult itself.
        AddHandler okButton.Click, AddressOf OnOkClick
        Me.Controls.AddRange(New Control() {_rowsBox, _columnsBox, okButton, cancelButton,
                                            New Label With {.Text = "Rows:", .Location = New Point(10, 13), .AutoSize = True},
                                            New Label With {.Text = "Columns:", .Location = New Point(10, 43), .AutoSize = True}})
        Me.AcceptButton = okButton
        Me.CancelButton = cancelButton
    End Sub

    Private Sub OnOkClick(ByVal sender As Object, ByVal e As EventArgs)
        ' A count of 0 skips that insert. For example, 3 rows and 0 columns gives one InsertRows
        ' call for 3 rows and no column call. Both maximums fit CInt.
        If _rowsBox.Value > 0 Then Charting.StatTransferBridge.InsertRows(_sheet._sheetData.FirstIndex + 1, CInt(_rowsBox.Value), _sheet)
        If _columnsBox.Value > 0 Then Charting.StatTransferBridge.InsertColumns(_sheet._sheetData.LastIndex + 1, CInt(_columnsBox.Value), _sheet)
        Me.DialogResult = DialogResult.OK
    End Sub
End Class
End Namespace
