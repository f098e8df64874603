' Derives p and s from the values x that ComputeEigenDecomposition returns for aa. p is the
' squared sum divided by n times the sum of squares; s is a weighted sum over the values and their
' pairwise gaps.
Namespace Charting
Partial Module Estimator

Sub ComputeEstimate(ByRef n As Integer, ByRef aa(,) As Double, ByRef p As Double, ByRef s As Double)

	Dim i As Integer 'DO LOOP COUNTER
	Dim sum As Double
	Dim x(n) As Double
	Dim iar(n, n) As Double
	Dim min_sft(n) As Object
	Dim max_sft(n) As Object
	Dim jn As Double
	Dim bh As Double
	Dim ta As Double
	Dim tk As Double
	Dim pk As Double
	Dim q0 As Double
	Dim v0 As Double
	Dim abs_tol As Double
	Dim w As Integer
	Dim m As Double

	Call ComputeEigenDecomposition(n, 1, aa, x, iar)

	sum = 0
	m = 0

	For i = 1 To n
		sum = sum + x(i)
		m = m + x(i) * x(i)
	Next i
	If m > 0 Then
		' For x = (2, 0), sum = 2 and m = 4, so p = 4 / 2 / 4 = 0.5. Equal values give p = 1, and
		' by Cauchy-Schwarz p never exceeds 1.
		p = sum * sum / n / m
	Else
		p = 1
		' No nonzero eigenvalues, so s is zero, as the loop below would give.
		s = 0
		Exit Sub
	End If
	bh = sum / m
	jn = 2 * bh / n
	ta = 2 * bh * bh / n
	tk = 2 / n / m
	pk = 8 * sum / m / m / n
	q0 = 8 * sum * sum / m / m / m / n
	v0 = 2 * bh * bh / n

	s = 0
	For i = 1 To n
		min_sft(i) = jn - ta * x(i)
		max_sft(i) = tk - pk * x(i) + q0 * x(i) * x(i) - v0
	Next i

	abs_tol = 0.000001

	For i = 1 To n
		If x(i) > abs_tol Then
			s = s + max_sft(i) * x(i) * x(i) '... OUTER INCREMENT
			For w = 1 To n
				If x(w) > abs_tol Then
					' Pairs within a relative gap of abs_tol are skipped, which also excludes w =
					' i and keeps the divisor away from zero.
					If (Math.Abs(x(i) - x(w)) / x(w)) > abs_tol Then
						s = s + min_sft(i) * x(i) * x(w) / (x(i) - x(w))
					End If
				End If
			Next w
		End If
	Next i

	' Results within abs_tol of zero are snapped to exactly zero.
	If (Math.Abs(s) < abs_tol) Then s = 0

End Sub

End Module
End Namespace
