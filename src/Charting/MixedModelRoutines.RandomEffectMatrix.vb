' Adds one repeated-effect group's R matrix into a permutation block's running R matrix.
Option Strict Off
Option Explicit On
Namespace Charting
    Partial Module MixedModelRoutines
        Public Sub AccumulateRandomEffectMatrix(ByRef dimension As Integer, ByRef diagonalOnly As Integer, ByRef perm As MixedModelData.MxM_PermType, ByRef repGroup As MixedModelData.MxM_RpGrpType)
            Dim row As Integer
            Dim col As Integer
            For row = 1 To dimension
                perm.RMatrix(row, row) = perm.RMatrix(row, row) + repGroup.RMatrix(row, row)
                If diagonalOnly = 1 Then
                Else
                    ' Only the upper triangle is added, then copied down, so the lower half of
                    ' perm mirrors the summed upper half. With diagonalOnly 1, off-diagonal
                    ' entries are left untouched.
                    For col = row + 1 To dimension
                        perm.RMatrix(row, col) = perm.RMatrix(row, col) + repGroup.RMatrix(row, col)
                        perm.RMatrix(col, row) = perm.RMatrix(row, col)
                    Next col
                End If
            Next row
        End Sub
    End Module
End Namespace
