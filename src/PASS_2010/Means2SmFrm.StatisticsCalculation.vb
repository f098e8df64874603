' Builds a two-way mean decomposition of the numeric grid in DataSheetView and shows it in the
' result sheet Sheet. Each data cell gets its residual, each row its mean and effect, each column
' its mean and effect, plus the grand mean and three root-mean-square summaries. ComputeStatistics
' does all the work. The spin-box handlers store a decimal count in AppGlobals and then rerun
' ComputeStatistics, so a new precision shows at once.
Option Strict Off
Option Explicit On
Imports Controls
Imports Charting
Namespace PASS_2010
Partial Public Class Means2SmFrm
    Inherits System.Windows.Forms.Form

    Private Sub ComputeStatistics()

        Me.Spread.SuspendLayout()
        Dim c As Integer
        Dim r As Integer
        Dim labelcol As Integer
        Dim labelrow As Integer

        ' The used size of the data sheet fixes the result layout: data in rows 1..r and columns
        ' 1..c, effects in row r+1 and column c+1, means in row r+2 and column c+2.
        r = DataSheetView.NonEmptyRowCount
        c = DataSheetView.NonEmptyColumnCount
        labelcol = c + 1
        Dim labelcol64 As Integer = c + 2
        labelrow = r + 1
        Dim labelrow64 As Integer = r + 2

        'Delete old variable labels, if any
        If _lastSelectedRow > r Then
            ' _lastSelectedRow and _columnStart hold the size from the previous run, so labels
            ' left over from a larger earlier data set are blanked here.
            For RX As Integer = r To _lastSelectedRow
                DataSheetView.SetRowLabel(RX, 0, "")
            Next
        End If
        If _columnStart > c Then
            For CX As Integer = c To _columnStart
                DataSheetView.SetColumnLabel(0, CX, "")
            Next
        End If


        _columnStart = c
        _lastSelectedRow = r
        ' _isLoaded is False only while the result sheet is reset and reconfigured.
        _isLoaded = False
        Sheet.Reset()
        ConfigureSheet(Sheet)
        _isLoaded = True

        ' The three summary boxes are blanked first, so with an empty sheet they stay blank, as
        ' after Reset, and the result grid is only reset.
        NameTextBox.Text = "" : RemarkTextBox.Text = "" : CodeTextBox.Text = ""
        ' With no rows or no columns, nothing is computed, so the division by r * c below is never
        ' reached with zero.
        If (r > 0 And c > 0) Then  'new equation calc if data on worksheet
            Dim DevFromColMean64 As System.Double(,)
            Dim DevFromRowMean64 As System.Double(,)
            Dim ColSum As Double
            Dim MeanError As Double
            Dim X1 As Double
            Dim X1t As Double

            ' Row 0 and column 0 of this array collect the row totals, column totals and grand
            ' total as the raw values are read.
            ReDim DevFromColMean64(r, c)
            ReDim DevFromRowMean64(labelrow64, labelcol64)

            For CX As Integer = 1 To c
                For RX As Integer = 1 To r
                    Dim X As Object = StatTransferBridge.GetCellValue(DataSheetView, RX, CX)
                    DevFromColMean64(RX, CX) = 0
                    ' Empty or non-numeric cells count as 0 but still count in the divisors r and
                    ' c.
                    If Len(X) > 0 Then
                        If IsNumeric(X) Then
                            DevFromColMean64(RX, CX) = X
                            DevFromColMean64(RX, 0) = DevFromColMean64(RX, 0) + DevFromColMean64(RX, CX)
                            DevFromColMean64(0, CX) = DevFromColMean64(0, CX) + DevFromColMean64(RX, CX)
                            DevFromColMean64(0, 0) = DevFromColMean64(0, 0) + DevFromColMean64(RX, CX)
                        Else
                            DevFromColMean64(RX, CX) = 0
                        End If
                    Else
                        DevFromColMean64(RX, CX) = 0
                    End If
                Next RX
            Next CX
            DevFromRowMean64(labelrow, c + 1) = 0
            ' Grand mean is the total over r * c. For example, with data 1,3 / 5,7 the total is 16
            ' and the grand mean is 4.
            DevFromRowMean64(labelrow64, c + 2) = DevFromColMean64(0, 0) / (r * c)
            MeanError = DevFromRowMean64(labelrow64, labelcol64)
            ColSum = 0
            X1 = 0
            X1t = 0
            For RX As Integer = 1 To r
                DevFromRowMean64(RX, labelcol64) = DevFromColMean64(RX, 0) / c
                ' Row effect is the row mean minus the grand mean. In the example the row means
                ' are 2 and 6, the effects are -2 and 2, and ColSum becomes 8.
                DevFromRowMean64(RX, labelcol) = DevFromRowMean64(RX, labelcol64) - MeanError
                ColSum = ColSum + DevFromRowMean64(RX, labelcol) * DevFromRowMean64(RX, labelcol)
            Next
            For CX As Integer = 1 To c
                DevFromRowMean64(labelrow64, CX) = DevFromColMean64(0, CX) / r
                ' Column effect is the column mean minus the grand mean. In the example the column
                ' means are 3 and 5, the effects are -1 and 1, and X1 becomes 2.
                DevFromRowMean64(labelrow, CX) = DevFromRowMean64(labelrow64, CX) - MeanError
                X1 = X1 + DevFromRowMean64(labelrow, CX) * DevFromRowMean64(labelrow, CX)
            Next
            For CX As Integer = 1 To c
                For RX As Integer = 1 To r
                    ' Residual is the value minus the grand mean, its row effect and its column
                    ' effect. In the example every residual is 0, so X1t stays 0.
                    DevFromRowMean64(RX, CX) = DevFromColMean64(RX, CX) - MeanError - DevFromRowMean64(RX, labelcol) - DevFromRowMean64(labelrow, CX)
                    X1t = X1t + DevFromRowMean64(RX, CX) * DevFromRowMean64(RX, CX)
                Next
            Next
            '' first, add the column headers
            Sheet.SetColumnLabel(0, labelcol - 1, StringTable5.GetResourceId(80387))
            Sheet.SetColumnLabel(0, labelcol64 - 1, StringTable5.GetResourceId(80402))
            Dim hilite As Color = Color.LightYellow
            Dim bgcolor As Color = Color.AliceBlue
            Dim bgcolor1 As Color = Color.Honeydew
            Dim hilite1 As Color = Color.MistyRose
            For CX As Integer = 1 To c
                Sheet.SetColumnLabel(0, CX - 1, StringTable5.GetResourceId(2759) & CX.ToString)
                DataSheetView.SetColumnLabel(0, CX - 1, StringTable5.GetResourceId(2759) & CX.ToString)
                ' Sheet.Cells and the label calls take zero-based positions, hence the "- 1" on
                ' the one-based array indices.
                Sheet.Cells(labelrow - 1, CX - 1).BackColor = hilite
                Sheet.Cells(labelrow64 - 1, CX - 1).BackColor = bgcolor
            Next

            Sheet.Cells(labelrow - 1, labelcol - 1).BackColor = hilite
            '' add the row headers
            Sheet.SetRowLabel(labelrow - 1, 0, StringTable5.GetResourceId(80387))
            Sheet.SetRowLabel(labelrow64 - 1, 0, StringTable5.GetResourceId(80402))
            For RX As Integer = 1 To r
                Sheet.SetRowLabel(RX - 1, 0, StringTable5.GetResourceId(2779) & RX.ToString)
                DataSheetView.SetRowLabel(RX - 1, 0, StringTable5.GetResourceId(2779) & RX.ToString)
                Sheet.Cells(RX - 1, labelcol - 1).BackColor = hilite
                Sheet.Cells(RX - 1, labelcol64 - 1).BackColor = bgcolor
            Next
            Sheet.Cells(labelrow64 - 1, labelcol64 - 2).BackColor = bgcolor
            Sheet.Cells(labelrow64 - 2, labelcol64 - 1).BackColor = bgcolor
            Sheet.Cells(labelrow64 - 1, labelcol64 - 1).BackColor = bgcolor

            ' Writes the whole (r+2) by (c+2) block, residuals, effects and means, with the
            ' DefaultTwoAlt decimal count.
            For CX As Integer = 1 To labelcol64
                For RX As Integer = 1 To labelrow64
                    Dim temp As Object
                    temp = FormattingHelpers.FormatNumeric(DevFromRowMean64(RX, CX), AppGlobals.LabelsB(AppGlobals.DefaultTwoAlt))
                    StatTransferBridge.SetCellValue(Sheet, RX, CX, temp)
                Next
            Next


            Dim TmpStr As Object = StringTable5.GetResourceId(80413)
            ' These three cells, where the effect and mean rows cross the effect and mean columns,
            ' get a fixed text over the number just written there.
            StatTransferBridge.SetCellValue(Sheet, labelrow, labelcol, TmpStr)
            StatTransferBridge.SetCellValue(Sheet, labelrow64, labelcol, TmpStr)
            StatTransferBridge.SetCellValue(Sheet, labelrow, labelcol64, TmpStr)

            ' Root mean squares over r rows, c columns and r * c cells. The example gives
            ' sqrt(8/2) = 2, sqrt(2/2) = 1 and 0.
            ColSum = Math.Sqrt(ColSum / r)
            X1 = Math.Sqrt(X1 / c)
            X1t = Math.Sqrt(X1t / (r * c))
            NameTextBox.Text = FormattingHelpers.FormatNumeric(ColSum, AppGlobals.LabelsB(AppGlobals.DefaultSix))
            RemarkTextBox.Text = FormattingHelpers.FormatNumeric(X1, AppGlobals.LabelsB(AppGlobals.DefaultSix))
            CodeTextBox.Text = FormattingHelpers.FormatNumeric(X1t, AppGlobals.LabelsB(AppGlobals.DefaultSix))

        End If

        Me.Spread.ResumeLayout()

    End Sub

    Private Sub OnPrecisionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpinBoxSecond.ValueChanged
        ' DefaultTwoAlt sets the decimals of the result grid, so the grid is rebuilt with the new
        ' count.
        AppGlobals.DefaultTwoAlt = Convert.ToInt32(SpinBoxSecond.Value)
        ComputeStatistics()
    End Sub

    Private Sub OnDecimalsChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpinBoxFirst.ValueChanged
        ' DefaultSix sets the decimals of the three summary text boxes.
        AppGlobals.DefaultSix = Convert.ToInt32(SpinBoxFirst.Value)
        ComputeStatistics()
    End Sub

    Private Sub OnColumnWidthChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpinBoxThird.ValueChanged
        Dim colix As Integer
        Dim count As Integer

        count = Sheet.NonEmptyColumnCount - 1
        ' Each column with content is set to width -1 before the default width changes. Columns
        ' beyond NonEmptyColumnCount are left as they are.
        For colix = 0 To count
            Sheet.Columns(colix).Width = -1
        Next

        Sheet.Columns.Default.Width = Convert.ToSingle(SpinBoxThird.Value)


    End Sub

End Class
End Namespace
