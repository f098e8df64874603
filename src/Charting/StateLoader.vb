' Copies one row of the table into the inputs of a calculation, reading columns 1 to 5 as the
' values and probability, column 6 as count and columns 7 and 8 as the bounds. It also zeroes the
' result code and iteration count, and sets both results to AppGlobals.MinDoubleLimit.
Option Strict Off
Option Explicit On
Namespace Charting
Module StateLoader
	
	Public Sub LoadBoundedState(ByRef resultCode As Integer, ByRef iterations As Integer, ByRef row As Integer, ByRef result1 As Double, ByRef result2 As Double, ByRef value1 As Double, ByRef value2 As Double, ByRef value3 As Double, ByRef value4 As Double, ByRef probability As Double, ByRef count As Double, ByRef lowerBound As Double, ByRef upperBound As Double, ByRef table As Double(,), ByRef complement As Double, ByRef flag1 As Integer, ByRef flag2 As Integer, ByRef flag3 As Integer)
		resultCode = 0
		iterations = 0
		value1 = table(1, row)
		value2 = table(2, row)
		value3 = table(3, row)
		value4 = table(4, row)
		probability = table(5, row)
		lowerBound = table(7, row)
		' Negative bounds are raised to 0 and a count below 1 to 1, so a zero or negative cell
		' gives neither a negative bound nor a zero count.
		If lowerBound < 0 Then
			lowerBound = 0
		End If
		upperBound = table(8, row)
		If upperBound < 0 Then
			upperBound = 0
		End If
		count = table(6, row)
		If count < 1 Then
			count = 1
		End If
		complement = 1 - probability
		result1 = AppGlobals.MinDoubleLimit
		result2 = AppGlobals.MinDoubleLimit
	End Sub
End Module
End Namespace
