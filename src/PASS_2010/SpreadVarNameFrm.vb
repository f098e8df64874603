' Dialog that renames the spreadsheet's active column. The name box starts with the column's
' current label. On OK, StatTransferBridge.SetColumnLabel gets the new text only if it differs
' from that label.
Namespace PASS_2010
''' <summary>Renames the variable of the spreadsheet's active column: its header label and its stored name, made unique.</summary>
Public Class SpreadVarNameFrm
    Inherits System.Windows.Forms.Form

    Private ReadOnly _sheet As SpreadsheetFrm
    Private ReadOnly _nameBox As New TextBoxNC With {.Location = New Point(10, 10), .Width = 200}

    Public Sub New(ByVal sheet As SpreadsheetFrm)
        _sheet = sheet
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.Manual
        Me.ClientSize = New Size(220, 80)
        Me.Text = "Rename Column"
        Dim okButton As New Button With {.Text = "OK", .Location = New Point(10, 45)}
        Dim cancelButton As New Button With {.Text = "Cancel", .Location = New Point(110, 45), .DialogResult = DialogResult.Cancel}
        AddHandler okButton.Click, AddressOf OnOkClick
        Me.Controls.AddRange(New Control() {_nameBox, okButton, cancelButton})
        Me.AcceptButton = okButton
        Me.CancelButton = cancelButton
        ' This starting text is what OnOkClick compares against, so OK on an untouched box changes
        ' nothing.
        _nameBox.Text = _sheet.FpSpread1_Sheet1.Columns(_sheet.FpSpread1_Sheet1.ActiveColumnIndex).Label
    End Sub

    Private Sub OnOkClick(ByVal sender As Object, ByVal e As EventArgs)
        ' The column index plus one is passed: active index 0 goes to SetColumnLabel as 1. When
        ' the text is unchanged, the call is skipped, but the dialog still closes with OK.
        If _nameBox.Text <> _sheet.FpSpread1_Sheet1.Columns(_sheet.FpSpread1_Sheet1.ActiveColumnIndex).Label Then Charting.StatTransferBridge.SetColumnLabel(_sheet.FpSpread1_Sheet1.ActiveColumnIndex + 1, _sheet, _nameBox.Text)
        Me.DialogResult = DialogResult.OK
    End Sub
End Class
End Namespace
