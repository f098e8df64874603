' Moves simulation state between loose ByRef variables and stored records. CopySimulationState
' packs scalars and 1-based vectors into a CovarianceResults structure. RestoreSimulationState
' unpacks one column of a two-dimensional store into scalars and zeroes the two counters. Every
' parameter is ByRef, so each assignment lands in the caller's variables.
Option Strict On
Namespace Charting
    Module StateCopyHelpers
        ''' <summary>
        ''' Each new array has upper bound Size, so indices 1..N are valid and element 0 stays zero.
        ''' When N is zero or negative, Size becomes 1, the arrays still get bounds 0..1 and the
        ''' copy loop does not run. Matrix2 receives the element-wise sum of the two Values2 inputs
        ''' rather than either one.
        ''' </summary>
        Public Sub CopySimulationState(ByRef N As Integer, ByRef SigmaValue As Double, ByRef ToleranceValue As Double, ByRef PrecisionValue As Double, ByRef LambdaValue As Double, ByRef BetaValue As Double, ByRef GammaValue As Double, ByRef DeltaValue As Double, ByRef ScaleValues As Double(), ByRef OffsetValues As Double(), ByRef Values3 As Double(), ByRef Values4 As Double(), ByRef Values2a As Double(), ByRef Values2b As Double(), ByRef Values1 As Double(), ByRef Results As LinearModelTypes.CovarianceResults)
            Dim Size As Integer
            If N <= 0 Then
                Size = 1
            Else
                Size = N
            End If
            Results.Index = N
            Results.Sigma1 = SigmaValue
            Results.Tolerance = ToleranceValue
            Results.Precision = PrecisionValue
            Results.Lambda2 = LambdaValue
            Results.Beta3 = BetaValue
            Results.Gamma = GammaValue
            Results.Delta = DeltaValue
            Results.Matrix2 = New Double(Size) {}
            Results.Scales = New Double(Size) {}
            Results.Offsets = New Double(Size) {}
            Results.Matrix3 = New Double(Size) {}
            Results.Matrix4 = New Double(Size) {}
            Results.Matrix1 = New Double(Size) {}
            Dim I As Integer
            For I = 1 To N
                Results.Matrix1(I) = Values1(I)
                Results.Matrix2(I) = (Values2a(I) + Values2b(I))
                Results.Scales(I) = ScaleValues(I)
                Results.Offsets(I) = OffsetValues(I)
                Results.Matrix4(I) = Values4(I)
                Results.Matrix3(I) = Values3(I)
            Next I
        End Sub

        ''' <summary>
        ''' Reads rows 1 to 8 of Store at the given Column. When Reset is nonzero it also writes row
        ''' 3's value into row 4, so Store itself changes.
        ''' </summary>
        Public Sub RestoreSimulationState(ByRef Iteration As Integer, ByRef Counter As Integer, ByRef Column As Integer, ByRef LowBound As Double, ByRef HighBound As Double, ByRef Value1 As Double, ByRef Value2 As Double, ByRef Value3 As Double, ByRef Value4 As Double, ByRef Value5 As Double, ByRef Value6 As Double, ByRef Value7 As Double, ByRef Value8 As Double, ByRef Store As Double(,), ByRef Complement As Double, ByRef Settings As PassStructures.ReportSettings)
            Iteration = 0
            Counter = 0
            Value1 = Store(1, Column)
            Value2 = Store(2, Column)
            Value3 = Store(3, Column)
            If (Settings.Reset <> 0) Then
                Value4 = Value3
                Store(4, Column) = Value4
            Else
                Value4 = Store(4, Column)
            End If
            Value5 = Store(5, Column)
            Value6 = Store(6, Column)
            Value7 = Int(Store(7, Column))
            If (Settings.ScaleByCount <> 0) Then
                ' Int floors toward negative infinity, so flooring the negated product and taking
                ' the absolute value rounds a positive product up. For example, Value7 3 and
                ' Store(8) 2.5 give -7.5, Int gives -8 and Value8 becomes 8.
                Value8 = Math.Abs(CDbl(Int((-Value7 * Store(8, Column)))))
            Else
                Value8 = Store(8, Column)
            End If
            Complement = (1 - Value6)
            LowBound = AppGlobals.MinDoubleLimit
            HighBound = AppGlobals.MinDoubleLimit
        End Sub

    End Module

End Namespace
