' Supplies the charting code with numeric helpers: guarded logarithms, trigonometric and
' hyperbolic functions, rounding variants, log-gamma, and small min, max and swap routines.
' Invalid input is signalled by returning AppGlobals.MinDoubleLimit, which ToOADateOrNumber
' produces and which the add, subtract, bounds and missing-value helpers test for before using a
' number. AddExact handles opposite signs by passing both magnitudes to SplitMantissaExponent.
' That routine turns each magnitude into a digit string and a power of ten, so the subtraction can
' run on aligned whole numbers. LogGamma keeps its intermediate terms in module-level fields that
' each call overwrites, while the other routines work on their arguments and AppGlobals values.
Namespace Charting
Module SpecialFunctions

    ''' <summary>
    ''' Intermediate terms of the LogGamma series: the argument after being shifted to at least 7,
    ''' the log of the shift product, the reciprocal of its square, the low-order series
    ''' coefficients and the half-log constant. On the series path LogGamma assigns them before
    ''' reading them, so their values between calls carry no meaning.
    ''' </summary>
    Private seriesCoefficient3 As Double
    Private shiftedArgument As Double
    Private logFactorCorrection As Double
    Private inverseSquare As Double
    Private seriesCoefficient1 As Double
    Private seriesCoefficient4 As Double
    Private seriesCoefficient2 As Double
    Private halfLogTwoPi As Double

    'add two numbers, cancelling digit by digit when the signs differ
    Function AddExact(ByRef value1 As Double, ByRef value2 As Double) As Double

        ' Returns value1 + value2. When the signs agree or either value is zero, the plain sum is
        ' used. For opposite signs it subtracts the smaller magnitude from the larger. If that
        ' floating difference is not simply the larger magnitude, it redoes the subtraction on
        ' digit strings from SplitMantissaExponent. The result then takes the sign of whichever
        ' operand has the larger magnitude. Neither argument is modified despite being ByRef.
        Dim sign1, sign2, signFlag, exponent1, exponent2 As Integer
        Dim larger, smaller, difference As Double
        Dim mantissa1, mantissa2 As String

        'whats the sign of each number
        sign1 = System.Math.Sign(value1)
        sign2 = System.Math.Sign(value2)

        'if same sign, A + B should be larger than both A and B UNLESS
        'B = 0 (opposite A) and/or A = 0 (opposite of B)...
        Select Case sign1
            ' Equal signs, including both zero: no cancellation can occur, so the ordinary sum is
            ' returned.
            Case sign2 : AddExact = value1 + value2
            ' value1 is zero and value2 is not, so value2 is already the sum.
            Case 0 : AddExact = value2
            Case Else
                Select Case sign2
                    Case 0 : AddExact = value1
                    Case Else
                        'if here, one number is positive and the other negative
                        signFlag = 0
                        ' larger and smaller hold positive magnitudes. signFlag becomes 1 when the
                        ' first comparison holds. For a positive value1 that means the negative
                        ' operand dominates; for a negative value1 it means the positive operand
                        ' dominates. The sign step at the end relies on this asymmetry.
                        If sign1 = 1 Then
                            'if A is positive and B is negative, compare A with -B
                            If value1 < -value2 Then
                                signFlag = 1
                                larger = -value2
                                smaller = value1
                            Else
                                larger = value1
                                smaller = -value2
                            End If
                        Else
                            'if A is negative and B positive, compare B with -A
                            If -value1 < value2 Then
                                signFlag = 1
                                larger = value2
                                smaller = -value1
                            Else
                                larger = -value1
                                smaller = value2
                            End If
                        End If

                        'find the difference between two positive numbers
                        difference = larger - smaller
                        'now compare to all the numbers that might be larger
                        Select Case difference
                            ' If subtracting the smaller magnitude leaves the larger unchanged,
                            ' the smaller was below its precision and digit work cannot improve
                            ' the result; for example, 1E20 minus 1 gives back 1E20.
                            Case larger : AddExact = difference
                            Case -smaller : AddExact = difference
                            Case Else

                                'only do the digit checking if needed
                                SplitMantissaExponent(larger, mantissa1, exponent1)
                                SplitMantissaExponent(smaller, mantissa2, exponent2)

                                'equalize exponent
                                Select Case exponent1
                                    ' Both numbers are brought to the smaller exponent by
                                    ' appending zeros to the digit string with the larger one. For
                                    ' example, "3" at exponent 0 against "25" at exponent -1
                                    ' becomes "30" at exponent -1, and the line below gives (30 -
                                    ' 25) * 10^-1 = 0.5.
                                    Case Is > exponent2 : mantissa1 = mantissa1 & New String("0"c, Math.Abs(exponent1 - exponent2)) : exponent1 = exponent2
                                    Case Is < exponent2 : mantissa2 = mantissa2 & New String("0"c, Math.Abs(exponent1 - exponent2)) : exponent2 = exponent1
                                End Select

                                ' The digit strings are subtracted as whole numbers and rescaled.
                                ' Example 0.3 + (-0.1): the floating difference
                                ' 0.19999999999999998 differs from 0.3, both values split to "3"
                                ' and "1" at exponent -1, and (3 - 1) * 10^-1 gives 0.2.
                                AddExact = (CDbl(mantissa1) - CDbl(mantissa2)) * (10 ^ exponent1)
                        End Select

                        'reassign the sign
                        Select Case sign1
                            ' The magnitude result is negated when value1 is positive and the
                            ' negative operand dominated (signFlag 1). It is also negated when
                            ' value1 is negative and was itself the larger magnitude (signFlag 0).
                            ' For example, 0.3 + (-0.1) stays positive.
                            Case 1
                                Select Case signFlag
                                    Case 1 : AddExact = -AddExact
                                End Select
                            Case Else
                                Select Case signFlag
                                    Case 0 : AddExact = -AddExact
                                End Select
                        End Select

                End Select
        End Select

    End Function

    'used in AddExact
    'finds the exponent
    Sub SplitMantissaExponent(ByRef value As Double, ByRef mantissa As String, ByRef exponent As Integer)
        ' Writes value as a digit string and an exponent such that the string, read as a number,
        ' times 10^exponent gives the value. The invariant-culture ToString keeps the decimal
        ' point as a dot whatever the user's locale, so the searches for "." and "E" work
        ' everywhere. AddExact calls it only with positive magnitudes.
        Dim position As Integer
        Dim shift As Integer

        'take the DBL and turn it into a string, with a decimal point whatever the culture
        mantissa = value.ToString(Globalization.CultureInfo.InvariantCulture)
        'find the exponent
        position = InStr(mantissa, "E")
        Select Case position
            Case Is > 0
                ' Scientific form: the text after "E" is the starting exponent and the part before
                ' it is the mantissa, so "1.5E-07" gives "1.5" and -7.
                exponent = CInt(CDbl(Right(mantissa, Len(mantissa) - position)))
                mantissa = Left(mantissa, position - 1)

                'remove the decimal place, or else the negative sign
                position = InStr(mantissa, ".")
                Select Case position
                    Case 0
                        position = InStr(mantissa, "-")
                End Select
                Select Case position
                    Case Is > 0
                        ' Removing the point moves shift digits from the fraction into the
                        ' integer, so the exponent drops by shift: "1.5" at -7 becomes "15" at -8.
                        shift = Len(mantissa) - position
                        mantissa = Left(mantissa, position - 1) & Right(mantissa, shift)
                        exponent = exponent - shift
                End Select
            Case Else
                ' Plain form starts at exponent 0; for "0.3" the point is removed to give "03" at
                ' exponent -1.
                exponent = 0
                position = InStr(mantissa, ".")

                Select Case position
                    Case 0
                        position = InStr(mantissa, "-")
                End Select
                Select Case position
                    Case Is > 0
                        shift = Len(mantissa) - position
                        mantissa = Left(mantissa, position - 1) & Right(mantissa, shift)
                        exponent = exponent - shift
                End Select

                ' Leading zeros left by a value below 1 are dropped, turning "03" into "3" without
                ' changing the number the string represents.
                Do While InStr(mantissa, "0") = 1
                    mantissa = Right(mantissa, Len(mantissa) - 1)
                Loop

                Do While InStr(mantissa, ".") = 1
                    mantissa = Right(mantissa, Len(mantissa) - 1)
                Loop
        End Select
    End Sub

    'add two variants, returning -1.7e+308 for invalid values
    Function AddNumericObjects(ByRef value1 As Object, ByRef value2 As Object) As Object

        Dim number1 As Double
        Dim number2 As Double

        ' The result starts as the invalid marker and is replaced by the sum only when both
        ' operands converted to numbers.
        AddNumericObjects = AppGlobals.MinDoubleLimit
        number1 = ToOADateOrNumber(value1)
        number2 = ToOADateOrNumber(value2)

        If number1 <> AppGlobals.MinDoubleLimit And number2 <> AppGlobals.MinDoubleLimit Then AddNumericObjects = number1 + number2

    End Function

    'subtract two variants, returning -1.7e+308 for invalid values
    Function SubtractNumericObjects(ByRef value1 As Object, ByRef value2 As Object) As Object

        Dim number1 As Double
        Dim number2 As Double

        ' Same pattern as AddNumericObjects: value1 minus value2, or the invalid marker if either
        ' side fails to convert.
        SubtractNumericObjects = AppGlobals.MinDoubleLimit
        number1 = ToOADateOrNumber(value1)
        number2 = ToOADateOrNumber(value2)

        If number1 <> AppGlobals.MinDoubleLimit And number2 <> AppGlobals.MinDoubleLimit Then SubtractNumericObjects = number1 - number2

    End Function

    'round to a certain number of decimal digits, halves away from zero
    Function RoundToDecimals(ByRef value As Double, ByRef digits As Integer) As Double

        Dim factor As Double

        ' The scale factor comes from AppGlobals.VectorValues indexed by digits when digits is
        ' within AppGlobals.VectorCount, and from 10 ^ digits otherwise.
        If digits <= AppGlobals.VectorCount Then
            factor = AppGlobals.VectorValues(digits)
        Else
            factor = 10 ^ digits
        End If

        ' Halves round away from zero because the scaled value is moved 0.5 further from zero
        ' before truncating. With a factor of 10, 1.25 becomes Fix(13.0) / 10 = 1.3 and -1.25
        ' becomes Fix(-13.0) / 10 = -1.3.
        Select Case value
            Case Is < 0 : RoundToDecimals = Fix(value * factor - 0.5) / factor
            Case 0 : RoundToDecimals = 0
            Case Else : RoundToDecimals = Fix(value * factor + 0.5) / factor
        End Select

    End Function

    'round to a certain number of decimal digits
    '(single machine accuracy)
    Function RoundToDecimalsSingle(ByRef value As Single, ByRef digits As Integer) As Double

        Dim factor As Single

        ' Same algorithm as RoundToDecimals, but the factor and the scaled product are Single, so
        ' only about seven significant digits survive before the division.
        If digits <= AppGlobals.VectorCount Then
            factor = CSng(AppGlobals.VectorValues(digits))
        Else
            factor = CSng(10 ^ digits)
        End If

        Select Case value
            Case Is < 0 : RoundToDecimalsSingle = Fix(value * factor - 0.5) / factor
            Case 0 : RoundToDecimalsSingle = 0
            Case Else : RoundToDecimalsSingle = Fix(value * factor + 0.5) / factor
        End Select

    End Function

    'round a number up to a multiple of its power of ten
    Function CeilingPowerOfTen(ByRef value As Double) As Double

        Dim stepValue, increment As Double
        Dim count As Integer


        ' Returns the first multiple of the value's leading power of ten that is not below it, and
        ' 1 for zero. The loop stops when the multiple reaches the value or after ten additions.
        Select Case value
            Case 0
                CeilingPowerOfTen = 1
            Case Else

                ' For 347, SafeLog10 gives about 2.54, Fix makes 2 and the step is 100; the loop
                ' then yields 200, 300 and 400, and returns 400.
                stepValue = Fix(SafeLog10(Math.Abs(value)))
                ' Fix truncates toward zero, so for values below 1 the exponent is lowered by one.
                ' For 0.03 the log is about -1.52, Fix gives -1, and the step becomes 10^-2.
                If value < 1 Then stepValue -= 1
                stepValue = 10 ^ stepValue
                'add the power of ten until the value is exceeded
                increment = stepValue
                count = 0

                Do While stepValue < value And count < 10
                    stepValue = stepValue + increment
                    count = count + 1
                Loop

                CeilingPowerOfTen = stepValue

        End Select
    End Function

    'round up unless within 1e-7 of the integer part
    Function RoundUpWithTolerance(ByRef value As Double) As Integer

        Dim wholePart As Double

        ' For 3.2 the whole part is 3 and the excess of 0.2 rounds up to 4. A tiny excess such as
        ' 3.00000005 is within the tolerance and stays 3.
        wholePart = Fix(Math.Abs(value))
        If (value - wholePart) > 0.0000001 Then
            RoundUpWithTolerance = CInt(wholePart) + 1
        Else
            RoundUpWithTolerance = CInt(wholePart)
        End If


    End Function


    'round up to an integer
    Function CeilingToInt(ByRef value As Double) As Integer

        ' CInt rounds to nearest with halves to even, so the result is raised by one when that
        ' rounding went down. So 2.3 gives 2 then 3, 2.5 gives 2 then 3, and 2.7 gives 3 directly.
        CeilingToInt = CInt(value)
        If CeilingToInt < value Then CeilingToInt = CeilingToInt + 1

    End Function

    'round to the nearest integer, halves to the even integer
    Function RoundHalfToEven(ByRef value As Double) As Integer

        Dim rounded, whole As Integer

        ' Values equal to the invalid marker or beyond the Integer range skip the calculation,
        ' leaving the function's default of 0.
        If value <> AppGlobals.MinDoubleLimit And Math.Abs(value) <= 2147483647 Then
            Select Case value
                Case Is >= 0
                    ' Non-negative values split into Int and a fraction; an exact half picks the
                    ' even neighbour. So 2.5 gives 2, 3.5 gives 4, and 2.6 gives 3.
                    whole = CInt((Int(value)))
                    Select Case (value - whole)
                        Case Is < 0.5 : rounded = whole
                        Case Is > 0.5 : rounded = whole + 1
                        Case Else
                            Select Case whole Mod 2
                                Case 0 : rounded = whole
                                Case Else : rounded = whole + 1
                            End Select
                    End Select
                Case Else
                    ' Negative values truncate toward zero with Fix and move down when the
                    ' fraction exceeds a half; for ties, -2.5 gives -2 and -3.5 gives -4.
                    whole = CInt(Fix(value))
                    Select Case Math.Abs(value - whole)
                        Case Is < 0.5 : rounded = whole
                        Case Is > 0.5 : rounded = whole - 1
                        Case Else
                            Select Case whole Mod 2
                                Case 0 : rounded = whole
                                Case Else : rounded = whole - 1
                            End Select
                    End Select
            End Select
            RoundHalfToEven = rounded
        End If

    End Function


    'round away from zero
    Function IntegerPart(ByRef value As Double) As Double

        ' Int floors, so positive values go through Int(-value) to get a ceiling: 2.3 gives
        ' Abs(-3) = 3, while -2.3 gives Int(-2.3) = -3.
        Select Case value
            Case Is > 0 : IntegerPart = Math.Abs(Int(-value))
            Case 0 : IntegerPart = 0
            Case Else : IntegerPart = Int(value)
        End Select
    End Function

    'swaps the values of two variables
    Sub SwapDoubles(ByRef value1 As Double, ByRef value2 As Double)
        ' Exchanges through a temporary; SwapDoubleValues, SwapDoubleRefs, SwapInts and
        ' SwapIntValues repeat the same three steps for their types.
        Dim temp As Double

        temp = value1
        value1 = value2
        value2 = temp
    End Sub

    'swaps the values of two variables (Double)
    Sub SwapDoubleValues(ByRef value1 As Double, ByRef value2 As Double)

        Dim temp As Double

        temp = value1
        value1 = value2
        value2 = temp
    End Sub

    'swaps the values of two variables (Object)
    Sub SwapObjects(ByRef value1 As Object, ByRef value2 As Object)

        Dim temp As Object

        ' The assignments run in the opposite order to the other swaps, which gives the same
        ' exchange.
        temp = value2
        value2 = value1
        value1 = temp

    End Sub

    'swaps the values of two variables (Integer)
    Sub SwapInts(ByRef value1 As Integer, ByRef value2 As Integer)
        Dim temp As Integer
        temp = value1
        value1 = value2
        value2 = temp
    End Sub


    Sub SwapIntValues(ByRef value1 As Integer, ByRef value2 As Integer)

        Dim temp As Integer

        temp = value1
        value1 = value2
        value2 = temp
    End Sub

    Sub SwapDoubleRefs(ByRef value1 As Double, ByRef value2 As Double)

        Dim temp As Double
        temp = value1
        value1 = value2
        value2 = temp

    End Sub


    'return 1 if valid number, 0 if not
    Function NumericStringFlag(ByRef text As String) As Integer

        ' An empty string is rejected by its length before IsNumeric is consulted; any other
        ' string gives 1 exactly when IsNumeric accepts it.
        Select Case Len(text)
            Case Is > 0
                Select Case IsNumeric(text)
                    Case True : NumericStringFlag = 1
                    Case Else : NumericStringFlag = 0
                End Select
            Case Else : NumericStringFlag = 0
        End Select


    End Function


    'If isEven then return 1 else return 0
    Function IsEvenFlag(ByRef number As Integer) As Integer

        ' number / 2 is a Double and CInt rounds halves to even, so an odd number never reproduces
        ' itself. For example, 5 gives 2.5, rounded to 2, times 2 is 4. By contrast, 6 gives 3,
        ' times 2 is 6.
        Select Case CInt(number / 2) * 2
            Case number : IsEvenFlag = 1
            Case Else : IsEvenFlag = 0
        End Select

    End Function

    'toggle isEven; if true then 0, if false then 1
    'IsEvenFlag = 1; IsOddFlag = 0
    Function IsOddFlag(ByRef number As Integer) As Integer
        ' Maps the even flag 1 to 0 and 0 to 1.
        IsOddFlag = Math.Abs(IsEvenFlag(number) - 1)
    End Function


    'return -1 if error, 0 if valid
    Function IsMissingFlag(ByRef value As Double) As Integer

        ' Compares against AppGlobals.MinDoubleLimit, the marker other routines here return for
        ' invalid input.
        Select Case value
            Case AppGlobals.MinDoubleLimit : IsMissingFlag = -1
            Case Else : IsMissingFlag = 0
        End Select

    End Function

    'uses IsNumeric to return 0 if param is not a number
    Sub ToDoubleOrZero(ByRef source As Object, ByRef result As Double, ByRef errorCode As Integer)

        ' errorCode is set to 0 on every path; a non-numeric source is reported as a result of 0
        ' rather than through the code.
        errorCode = 0
        Select Case IsNumeric(source)
            Case True : result = CDbl(source)
            Case Else : result = 0
        End Select

    End Sub

    'return the absolute value of a number, 0 if not a number
    Function AbsoluteNumericValue(ByRef source As Object) As Double

        Dim errorCode As Integer
        Dim number As Double
        ToDoubleOrZero(source, number, errorCode)
        AbsoluteNumericValue = Math.Abs(number)

    End Function

    'calculates the remainder of D\E but
    'avoids the overflow encountered in MOD
    'it only relies on Fix and /
    Function ModuloValue(ByRef dividend As Double, ByRef divisor As Double) As Double

        Dim quotient, product As Double

        ' The quotient is truncated toward zero, so the remainder takes the dividend's sign. For
        ' example, 7.5 and 2 give 7.5 - 2 * 3 = 1.5, and -7.5 and 2 give -7.5 - 2 * (-3) = -1.5.
        quotient = Fix(dividend / divisor)
        product = divisor * quotient
        'recover the remainder from the definition of the mod function
        ModuloValue = dividend - product

    End Function

    'converts a numeric string into its primitive form, evaluates to 0 if not a number
    Function NormalizeNumericString(ByRef text As String) As Double

        NormalizeNumericString = ToDoubleSafe(text)

    End Function

    'converts a generic variant into its primitive form, evaluates to 0 if not a number.
    Function ToDoubleSafe(ByRef source As Object) As Double


        Dim errorCode As Integer
        Dim number As Double
        ToDoubleOrZero(source, number, errorCode)

        ' A source that converts exactly to the invalid marker is reported as 0, like non-numeric
        ' input.
        Select Case number
            'unique error value
            Case AppGlobals.MinDoubleLimit
                'no number
                number = 0
            Case Else

        End Select
        ToDoubleSafe = number
    End Function

    'return -1.7e+308 if invalid
    'if the value is a date, replaces it with its OADate number and returns 0
    '(note: number is converted to OADate only... makes it difficult to convert back)
    Function ToOADateOrNumber(ByRef source As Object) As Double

        Dim number As Double
        ' Numeric sources convert with CDbl. A source that is neither numeric nor a date yields
        ' AppGlobals.MinDoubleLimit, which callers such as AddNumericObjects test for.
        Select Case IsNumeric(source)
            Case True : number = CDbl(source)
            Case Else
                Select Case IsDate(source)
                    Case True
                        Try
                            source = CDate(source).ToOADate
                        Catch ex As Exception
                            source = AppGlobals.MinDoubleLimit
                        End Try
                    Case Else : number = AppGlobals.MinDoubleLimit

                End Select
        End Select
        ToOADateOrNumber = number

    End Function

    'log of a number in a given base, exact when the number is a power of the base
    Function IntegerLogBase(ByVal number As Double, ByVal numberBase As Double) As Double

        Dim floorLog As Double
        Dim upper As Double
        Dim lower As Double

        ' Positive numbers get the floating log, then an exact power of the base snaps to its
        ' integer exponent. Math.Log(1000) / Math.Log(10) is 2.9999999999999996, Int gives 2, and
        ' since 10 ^ 3 equals 1000 the result becomes 3.
        Select Case number
            Case Is > 0
                IntegerLogBase = SafeLogBase(number, numberBase)
                floorLog = Int(IntegerLogBase)
                upper = floorLog + 1
                lower = floorLog - 1
                ' The neighbours one above and one below the floor are tried because the floating
                ' log can land just under or just over the true integer.
                Select Case number
                    Case numberBase ^ upper : IntegerLogBase = upper
                    Case numberBase ^ lower : IntegerLogBase = lower
                    Case numberBase ^ floorLog : IntegerLogBase = floorLog
                End Select
            ' Zero and negative numbers have no log and return the invalid marker.
            Case Else : IntegerLogBase = AppGlobals.MinDoubleLimit
        End Select

    End Function


    'get the log-base-10 exponent
    Sub DecimalExponent(ByRef value As Double, ByRef exponent As Double)

        Dim floorExponent, upper, lower As Double

        ' Same snapping as IntegerLogBase for base 10, returned through the exponent argument;
        ' non-positive values set it to AppGlobals.MinDoubleLimit.
        Select Case value
            Case Is > 0
                exponent = SafeLog10(value)
                floorExponent = Int(exponent)
                upper = floorExponent + 1
                lower = floorExponent - 1
                Select Case value
                    Case 10 ^ upper : exponent = upper
                    Case 10 ^ lower : exponent = lower
                    Case 10 ^ floorExponent : exponent = floorExponent
                End Select
            Case Else : exponent = AppGlobals.MinDoubleLimit
        End Select

    End Sub

    'log-base-10, 0 for values that are not positive
    Function Log10Value(ByRef value As Double) As Double

        Select Case value
            ' Divides the natural log by AppGlobals.LnTen. Unlike SafeLog10, non-positive input
            ' gives 0, which cannot be told apart from the log of 1.
            Case Is > 0 : Log10Value = Math.Log(value) / AppGlobals.LnTen
            Case Else : Log10Value = 0
        End Select

    End Function

    'natural log; natural log of 1e-20 for values that are not positive
    Function LogNatural(ByRef value As Double) As Double

        Select Case value
            Case Is > 0 : LogNatural = Math.Log(value)
            ' Non-positive input gives the log of 1E-20, about -46.05, so callers get a large
            ' negative finite number instead of an exception.
            Case Else : LogNatural = Math.Log(1.0E-20)
        End Select

    End Function

    'log-base-10
    Function SafeLog10(ByRef value As Double) As Double

        Select Case value
            ' Same computation as Log10Value, but non-positive input returns
            ' AppGlobals.MinDoubleLimit so callers can detect it.
            Case Is > 0 : SafeLog10 = Math.Log(value) / AppGlobals.LnTen
            Case Else : SafeLog10 = AppGlobals.MinDoubleLimit
        End Select

    End Function

    'log-base-2
    Function SafeLog2(ByRef value As Double) As Double

        Select Case value
            ' Natural log divided by AppGlobals.LnTwo; non-positive input returns
            ' AppGlobals.MinDoubleLimit.
            Case Is > 0 : SafeLog2 = Math.Log(value) / AppGlobals.LnTwo
            Case Else : SafeLog2 = AppGlobals.MinDoubleLimit
        End Select
    End Function

    'Arbitrary LOG function
    'if the number or the base is <=0, invalid
    Function SafeLogBase(ByRef value As Double, ByRef numberBase As Double) As Double


        ' Change of base, ln(value) / ln(numberBase); value 8 with base 2 gives about 3. A
        ' non-positive value or base returns AppGlobals.MinDoubleLimit.
        Select Case value
            Case Is > 0
                Select Case numberBase
                    Case Is > 0 : SafeLogBase = Math.Log(value) / Math.Log(numberBase)
                    Case Else : SafeLogBase = AppGlobals.MinDoubleLimit
                End Select
            Case Else : SafeLogBase = AppGlobals.MinDoubleLimit
        End Select

    End Function

    'log gamma
    Function LogGamma(ByRef value As Double) As Double

        ' Returns the natural log of the gamma function. Arguments 1 to 5 use the exact sums for
        ' ln((n-1)!). Other positive arguments go through the Stirling series after being shifted
        ' to at least 7, and negative arguments give 0.
        Dim coefficient5, coefficient6, coefficient7, coefficient8, coefficient9 As Double

        Select Case value
            ' A zero argument matches no assignment, so the function returns its default of 0.
            Case 0
            Case 1 : LogGamma = 0
            Case 2 : LogGamma = 0
            Case 3 : LogGamma = Math.Log(2)
            Case 4 : LogGamma = Math.Log(2) + Math.Log(3)
            Case 5 : LogGamma = Math.Log(2) + Math.Log(3) + Math.Log(4)
            Case Else
                'series expansion
                halfLogTwoPi = 0.918938533204673
                coefficient9 = 0.179644372368831
                coefficient8 = -0.0295506535947712
                coefficient7 = 0.00641025641025641
                coefficient6 = -0.00191752691752692
                coefficient5 = 0.000841750841750842
                seriesCoefficient4 = -0.000595238095238095
                seriesCoefficient3 = 0.000793650793650794
                seriesCoefficient2 = -0.00277777777777778
                seriesCoefficient1 = 0.0833333333333333

                Dim result As Double
                Dim series As Double
                result = 0
                Select Case value
                    ' Negative arguments return 0 without evaluating the series.
                    Case Is <= 0 : LogGamma = result
                    Case Else
                        shiftedArgument = value
                        logFactorCorrection = 0
                        Select Case shiftedArgument
                            Case Is >= 7
                            Case Else
                                'shift the argument up to 7
                                logFactorCorrection = shiftedArgument
                                Do
                                    shiftedArgument = shiftedArgument + 1
                                    Select Case shiftedArgument
                                        Case Is >= 7 : Exit Do
                                        Case Else : logFactorCorrection *= shiftedArgument
                                    End Select
                                Loop
                                logFactorCorrection = -Math.Log(logFactorCorrection)
                        End Select

                        ' inverseSquare is 1/x^2; these two statements evaluate the correction
                        ' polynomial in Horner form from coefficient8 down to seriesCoefficient1.
                        inverseSquare = 1 / (shiftedArgument * shiftedArgument)
                        series = (coefficient8 * inverseSquare + coefficient7) * inverseSquare + coefficient6
                        series = ((((series * inverseSquare + coefficient5) * inverseSquare + seriesCoefficient4) * inverseSquare + seriesCoefficient3) * inverseSquare + seriesCoefficient2) * inverseSquare + seriesCoefficient1
                        ' Stirling form (x - 0.5) ln x - x + ln(2 pi)/2 + series/x at the shifted
                        ' x, plus the shift correction, which is 0 when the argument was already 7
                        ' or more.
                        result = logFactorCorrection + (shiftedArgument - 0.5) * Math.Log(shiftedArgument) - shiftedArgument + halfLogTwoPi + series / shiftedArgument
                        LogGamma = result
                End Select
        End Select

    End Function

    'not really an arctan (4-quadrant)
    'primarily an atan2 function
    Function Atan2Object(ByRef yValue As Double, ByRef xValue As Double) As Object


        ' Ranges differ by quadrant. x > 0 with y >= 0 gives 0 up to pi/2, and x < 0 adds pi to
        ' give values between pi/2 and 3pi/2. x > 0 with y < 0 adds 2pi to land between 3pi/2 and
        ' 2pi. With x = 0 the result is 0, pi/2 or -pi/2 by the sign of y, and the Double is
        ' returned boxed in an Object.
        Dim angle As Double
        Select Case xValue
            Case 0
                Select Case yValue
                    Case 0 : angle = 0
                    Case Is > 0 : angle = AppGlobals.PiValue / 2
                    Case Else : angle = -(AppGlobals.PiValue / 2)
                End Select
            Case Is < 0 : angle = Math.Atan(yValue / xValue) + AppGlobals.PiValue
            Case Else
                Select Case yValue
                    Case Is >= 0 : angle = Math.Atan(yValue / xValue)
                    Case Else : angle = Math.Atan(yValue / xValue) + AppGlobals.PiValue + AppGlobals.PiValue
                End Select
        End Select
        Atan2Object = angle

    End Function

    'not really an arctan
    'an atan2 function returning -Pi..Pi
    Function Atan2(ByRef yValue As Double, ByRef xValue As Double) As Double

        Dim angle As Double

        ' x = 0 is handled first to avoid dividing by zero. For negative x, pi is added or
        ' subtracted by the sign of y to move the principal arctangent into the correct half. So x
        ' = -1, y = 1 gives atan(-1) + pi = 3pi/4, and x = -1, y = -1 gives -pi + pi/4 = -3pi/4.
        Select Case xValue
            Case 0
                Select Case yValue
                    Case 0 : angle = 0
                    Case Is > 0 : angle = AppGlobals.PiValue / 2
                    Case Else : angle = -(AppGlobals.PiValue / 2)
                End Select
            Case Is > 0 : angle = Math.Atan(yValue / xValue)
            Case Else
                Select Case yValue
                    Case Is >= 0 : angle = AppGlobals.PiValue + Math.Atan(yValue / xValue)
                    Case Else : angle = -AppGlobals.PiValue + Math.Atan(yValue / xValue)
                End Select
        End Select

        Atan2 = angle
    End Function

    'arc sin
    Function ArcSine(ByRef value As Double) As Double

        ' Inputs outside -1..1 return 0.
        Select Case (-1 <= value And value <= 1)
            Case True
                'see Atan2
                ArcSine = (Atan2(value, Math.Sqrt(1 - (value * value))))
            Case Else : ArcSine = 0
        End Select

    End Function

    ''' <summary>
    ''' Returns 2 * asin(sqrt(value)) for value in 0..1: the inner Atan expression is the arcsine of
    ''' the square root, and the last line adds the angle to itself. Example 0.5: the square root is
    ''' about 0.7071, its arcsine is pi/4, doubled to pi/2. Value 1 gives pi, and anything outside
    ''' 0..1 gives 0.
    ''' </summary>
    Function ArcTangentSqrt(ByRef value As Double) As Double

        Dim angle As Double
        angle = value
        Select Case (0 <= angle And angle < 1)
            Case True
                angle = Math.Sqrt(angle)
                Select Case angle
                    Case 0
                        angle = 0
                    Case Else
                        angle = Math.Atan(angle / Math.Sqrt(1 - (angle * angle)))
                End Select
            Case Else
                Select Case angle
                    Case 1
                        angle = AppGlobals.HalfPiValue
                    Case Else : angle = 0
                End Select
        End Select
        ArcTangentSqrt = angle + angle
    End Function

    'improved hyperbolics
    Function HyperbolicFunction(ByRef functionIndex As Integer, ByRef value As Double) As Double

        ' The invalid marker stays as the result when the index is unknown or the argument is
        ' outside the guarded range of the chosen function.
        HyperbolicFunction = AppGlobals.MinDoubleLimit
        Select Case functionIndex

            'sinh
            Case 1
                ' Math.Exp overflows to infinity just above 709, so a magnitude of 705 or more
                ' keeps the invalid marker.
                Select Case Math.Abs(value)
                    Case Is < 705
                        HyperbolicFunction = (Math.Exp(value) - Math.Exp(-value)) / 2
                End Select

                'cosh
            Case 2
                Select Case Math.Abs(value)
                    Case Is < 705
                        HyperbolicFunction = (Math.Exp(value) + Math.Exp(-value)) / 2
                End Select

                'tanh
            Case 3
                Select Case value
                    ' Beyond 100 in either direction the ratio equals 1 or -1 to Double precision,
                    ' while for large arguments both exponentials would overflow to infinity.
                    Case Is > 100 : HyperbolicFunction = 1
                    Case Is < -100 : HyperbolicFunction = -1
                    Case Else
                        HyperbolicFunction = (Math.Exp(value) - Math.Exp(-value)) / (Math.Exp(value) + Math.Exp(-value))
                End Select

                'arsinh
            Case 4
                ' Inverse sinh is defined for all reals, so there is no range check.
                HyperbolicFunction = Math.Log(value + Math.Sqrt(value * value + 1))

                'arcosh
            Case 5
                ' Inverse cosh is evaluated only for value >= 1; smaller values keep the invalid
                ' marker.
                Select Case value
                    Case Is >= 1
                        HyperbolicFunction = Math.Log(value + Math.Sqrt(value * value - 1))
                End Select


                'artanh
            Case 6
                ' Inverse tanh uses the open interval -1..1, where (1 + v) / (1 - v) stays
                ' positive and finite; for example, 0.5 gives ln(3) / 2.
                Select Case (value > -1 And value < 1)
                    Case True : HyperbolicFunction = Math.Log((1 + value) / (1 - value)) / 2

                End Select

            Case Else
                HyperbolicFunction = AppGlobals.MinDoubleLimit

        End Select
    End Function

    'arccosine
    Function ArcCosine(ByRef value As Double) As Double

        ' Non-negative input uses pi/2 - asin(v). Negative input uses acos(v) = pi - acos(|v|), so
        ' -0.5 gives pi - (pi/2 - pi/6) = 2pi/3.
        Select Case value
            Case Is >= 0
                ArcCosine = AppGlobals.HalfPiValue - ArcSineFull(value)
            Case Else
                'use the absolute value of the argument
                ArcCosine = AppGlobals.PiValue - (AppGlobals.HalfPiValue - ArcSineFull(Math.Abs(value)))
        End Select

    End Function

    'arcsin
    Function ArcSineFull(ByRef value As Double) As Double

        ' Values at or beyond 1 or -1 are clamped to pi/2 or -pi/2, so out-of-range input still
        ' yields an angle. Inside the range asin is atan(v / sqrt(1 - v^2)). The negative branch
        ' applies it to |v| and negates.
        Select Case value
            Case Is >= 1
                'max is Pi/2 radians
                ArcSineFull = AppGlobals.HalfPiValue
            Case Is <= -1
                'at or below -1, -Pi/2 radians
                ArcSineFull = -AppGlobals.HalfPiValue
            Case 0
                ArcSineFull = 0
            Case Is > 0
                ArcSineFull = Math.Atan(value / Math.Sqrt(1 - (value * value)))
            Case Else : ArcSineFull = -(Math.Atan(Math.Abs(value) / Math.Sqrt(1 - (value * value))))
        End Select


    End Function

    'larger of two values
    Function MinimumDoubles(ByVal value1 As Double, ByVal value2 As Double) As Double

        Select Case value1
            Case Is > value2 : MinimumDoubles = value1
            Case Else : MinimumDoubles = value2
        End Select

    End Function

    'min of two values
    Function MinimumLongs(ByVal value1 As Long, ByVal value2 As Long) As Long

        ' Equal values return value2; the other two-argument minimum and maximum functions in this
        ' module follow the same tie rule.
        Select Case value1
            Case Is < value2 : MinimumLongs = value1
            Case Else : MinimumLongs = value2
        End Select

    End Function


    'max of two values
    Function MaximumInts(ByVal value1 As Integer, ByVal value2 As Integer) As Integer

        Select Case value1
            Case Is > value2 : MaximumInts = value1
            Case Else : MaximumInts = value2
        End Select

    End Function

    'min of two values
    Function MinimumInts(ByVal value1 As Integer, ByVal value2 As Integer) As Integer


        Select Case value1
            Case Is < value2 : MinimumInts = value1
            Case Else : MinimumInts = value2
        End Select

    End Function

    'widen the range lower..upper so that it includes the value
    Sub NormalizeBounds(ByRef value As Double, ByRef lower As Double, ByRef upper As Double)

        ' An input equal to AppGlobals.MinDoubleLimit is ignored. A bound whose magnitude equals
        ' the marker's counts as unset and is replaced by the value. So markers with value 5
        ' become 5..5, and a later value of 2 widens lower to 2.
        Select Case value
            Case AppGlobals.MinDoubleLimit
            Case Else
                Select Case Math.Abs(lower)
                    Case Math.Abs(AppGlobals.MinDoubleLimit) : lower = value
                End Select
                Select Case Math.Abs(upper)
                    Case Math.Abs(AppGlobals.MinDoubleLimit) : upper = value
                End Select
                Select Case value
                    Case Is < lower : lower = value
                End Select
                Select Case value
                    Case Is > upper : upper = value
                End Select
        End Select

    End Sub

    Function MaximumSingles(ByRef value1 As Single, ByRef value2 As Single) As Single


        Select Case value1
            Case Is > value2 : MaximumSingles = value1
            Case Else : MaximumSingles = value2
        End Select

    End Function


    Function Minimum(ByVal value1 As Double, ByVal value2 As Double) As Double

        Select Case value1
            Case Is < value2 : Minimum = value1
            Case Else : Minimum = value2
        End Select

    End Function

    Function Minimum(ByVal value1 As Integer, ByVal value2 As Integer) As Integer

        Select Case value1
            Case Is < value2 : Minimum = value1
            Case Else : Minimum = value2
        End Select

    End Function

    Function Minimum(ByVal value1 As Single, ByVal value2 As Single) As Single

        Select Case value1
            Case Is < value2 : Minimum = value1
            Case Else : Minimum = value2
        End Select

    End Function

    '4 variable
    Function Minimum(ByVal value1 As Double, ByVal value2 As Double, ByVal value3 As Double, ByVal value4 As Double) As Double

        ' The three- and four-argument overloads keep the first argument and replace it only with
        ' strictly smaller later ones. The Maximum overloads below do the same with strictly
        ' larger ones, so ties keep the earliest argument.
        Minimum = value1
        Select Case value2
            Case Is < Minimum : Minimum = value2
        End Select
        Select Case value3
            Case Is < Minimum : Minimum = value3
        End Select
        Select Case value4
            Case Is < Minimum : Minimum = value4
        End Select
    End Function

    '4 variable
    Function Minimum(ByVal value1 As Single, ByVal value2 As Single, ByVal value3 As Single, ByVal value4 As Single) As Single

        Minimum = value1
        Select Case value2
            Case Is < Minimum : Minimum = value2
        End Select
        Select Case value3
            Case Is < Minimum : Minimum = value3
        End Select
        Select Case value4
            Case Is < Minimum : Minimum = value4
        End Select
    End Function

    '4 variable
    Function Minimum(ByVal value1 As Integer, ByVal value2 As Integer, ByVal value3 As Integer, ByVal value4 As Integer) As Integer

        Minimum = value1
        Select Case value2
            Case Is < Minimum : Minimum = value2
        End Select
        Select Case value3
            Case Is < Minimum : Minimum = value3
        End Select
        Select Case value4
            Case Is < Minimum : Minimum = value4
        End Select
    End Function

    'get min of three values
    Function Minimum(ByVal value1 As Double, ByVal value2 As Double, ByVal value3 As Double) As Double

        Minimum = value1
        Select Case value2
            Case Is < Minimum : Minimum = value2
        End Select

        Select Case value3
            Case Is < Minimum : Minimum = value3
        End Select
    End Function

    Function Minimum(ByVal value1 As Integer, ByVal value2 As Integer, ByVal value3 As Integer) As Integer

        Minimum = value1
        Select Case value2
            Case Is < Minimum : Minimum = value2
        End Select

        Select Case value3
            Case Is < Minimum : Minimum = value3
        End Select
    End Function

    Function Minimum(ByVal value1 As Single, ByVal value2 As Single, ByVal value3 As Single) As Single

        Minimum = value1
        Select Case value2
            Case Is < Minimum : Minimum = value2
        End Select

        Select Case value3
            Case Is < Minimum : Minimum = value3
        End Select
    End Function

    Function Maximum(ByVal value1 As Double, ByVal value2 As Double, ByVal value3 As Double, ByVal value4 As Double) As Double

        Maximum = value1
        Select Case value2
            Case Is > Maximum : Maximum = value2
        End Select
        Select Case value3
            Case Is > Maximum : Maximum = value3
        End Select
        Select Case value4
            Case Is > Maximum : Maximum = value4
        End Select
    End Function

    Function Maximum(ByVal value1 As Double, ByVal value2 As Double, ByVal value3 As Double) As Double

        Maximum = value1
        Select Case value2
            Case Is > Maximum : Maximum = value2
        End Select
        Select Case value3
            Case Is > Maximum : Maximum = value3
        End Select
    End Function

    Function Maximum(ByVal value1 As Double, ByVal value2 As Double) As Double

        Select Case value1
            Case Is > value2 : Maximum = value1
            Case Else : Maximum = value2
        End Select
    End Function

    Function Maximum(ByVal value1 As Single, ByVal value2 As Single, ByVal value3 As Single, ByVal value4 As Single) As Single
        Maximum = value1
        Select Case value2
            Case Is > Maximum : Maximum = value2
        End Select
        Select Case value3
            Case Is > Maximum : Maximum = value3
        End Select
        Select Case value4
            Case Is > Maximum : Maximum = value4
        End Select
    End Function

    Function Maximum(ByVal value1 As Single, ByVal value2 As Single, ByVal value3 As Single) As Single

        Maximum = value1
        Select Case value2
            Case Is > Maximum : Maximum = value2
        End Select
        Select Case value3
            Case Is > Maximum : Maximum = value3
        End Select
    End Function

    Function Maximum(ByVal value1 As Single, ByVal value2 As Single) As Single

        Select Case value1
            Case Is > value2 : Maximum = value1
            Case Else : Maximum = value2
        End Select

    End Function

    Function Maximum(ByVal value1 As Integer, ByVal value2 As Integer, ByVal value3 As Integer, ByVal value4 As Integer) As Integer

        Maximum = value1
        Select Case value2
            Case Is > Maximum : Maximum = value2
        End Select
        Select Case value3
            Case Is > Maximum : Maximum = value3
        End Select
        Select Case value4
            Case Is > Maximum : Maximum = value4
        End Select
    End Function

    Function Maximum(ByVal value1 As Integer, ByVal value2 As Integer, ByVal value3 As Integer) As Integer

        Maximum = value1
        Select Case value2
            Case Is > Maximum : Maximum = value2
        End Select

        Select Case value3
            Case Is > Maximum : Maximum = value3
        End Select
    End Function

    Function Maximum(ByVal value1 As Integer, ByVal value2 As Integer) As Integer

        Select Case value1
            Case Is > value2 : Maximum = value1
            Case Else : Maximum = value2
        End Select

    End Function

    'Sign replacement
    Function CopySign(ByRef magnitude As Double, ByRef signSource As Double) As Double

        ' Only a strictly negative signSource gives a negative result; zero, including -0.0,
        ' counts as positive.
        Select Case signSource
            Case Is < 0 : CopySign = -Math.Abs(magnitude)
            Case Else : CopySign = Math.Abs(magnitude)
        End Select

    End Function

    Sub SplitHalf(ByRef value As Double, ByRef firstHalf As Double, ByRef secondHalf As Double)

        Dim whole, half As Integer

        ' Below 1E6 the value is first rounded to an Integer by CInt, then split into two whole
        ' halves that sum to it, larger first. For example, 7 gives 4 and 3, and 8 gives 4 and 4.
        Select Case value
            Case Is < 10 ^ 6
                whole = CInt(value)
                If IsOddFlag(whole) <> 0 Then
                    'number is odd
                    half = (whole + 1) \ 2
                    firstHalf = half
                    secondHalf = half - 1
                Else
                    half = whole \ 2
                    firstHalf = half
                    secondHalf = half
                End If
            Case Else
                'they'll have to add manually, but this may be
                'precise enough, for numbers outside this range
                firstHalf = Fix(value / 2)
                secondHalf = value - firstHalf
        End Select
    End Sub

    'distribute an amount as evenly as possible over a number of slots
    Sub DistributeAmount(ByRef slotCount As Integer, ByRef amount As Double, ByRef shares As Double())

        ' Fills shares(1) through shares(slotCount) with whole shares summing to the rounded
        ' amount, giving the first slots one extra each until the leftover is used up.
        Dim share, slot, remainder As Integer
        ' ReDim allocates indices 0 to slotCount; index 0 stays 0 and the loops start at 1.
        ReDim shares(slotCount)

        remainder = CInt(amount)
        ' CInt can round the share up, so the next loop lowers it until share * slotCount fits in
        ' the amount. For 11 over 3 slots, CInt(3.67) is 4 and 12 exceeds 11, so the share drops
        ' to 3 and the remainder becomes 11 - 9 = 2.
        share = CInt((amount / slotCount))
        'make it less than the amount
        Do While (share * slotCount) > amount And share > 0 : share -= 1 : Loop

        'give each slot the base share
        For slot = 1 To slotCount : shares(slot) = share : remainder = CInt(remainder - shares(slot)) : Next

        'add one to the first slots until the remainder is used up
        For slot = 1 To slotCount + slotCount
            ' The remainder is decremented before each slot is topped up, so exactly that many
            ' slots get one more: with 2 left over, slots 1 and 2 become 4 and slot 3 stays 3.
            remainder -= 1
            Select Case remainder
                Case Is < 0 : Exit For
            End Select
            shares(slot) = shares(slot) + 1
        Next
    End Sub

    Function MinimumObject(ByRef value1 As Integer, ByRef value2 As Integer) As Object

        ' Returns the smaller Integer boxed as an Object, value2 on a tie.
        Select Case value1
            Case Is < value2 : MinimumObject = value1
            Case Else : MinimumObject = value2
        End Select

    End Function
End Module
End Namespace
