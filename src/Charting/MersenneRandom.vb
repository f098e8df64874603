Option Strict Off
Option Explicit On
Namespace Charting
''' <summary>
''' All state lives in the module, so every caller advances one shared stream.
''' </summary>
Module MersenneRandom
    '===============================================================
    '
    ' Module implementing Mersenne Twister random number generator.
    ' Most random generators can work ok on a per-call basis, but if
    ' you want to do accurate simulations you must use a twister.
    '
    '===============================================================
    Private Const n As Short = 624
    Private Const m As Short = 397
    ''' <summary>
    ''' The twist matrix constant in signed Int32 form. Every state word is kept as a signed Int32
    ''' bit pattern.
    ''' </summary>
    Private Const MATRIX_A As Integer = -1727483681 ' &H9908B0DF
    Private Const UPPER_MASK As Integer = CInt(&H80000000) 'Most significant w-r bits
    Private Const LOWER_MASK As Integer = &H7FFFFFFF 'Least significant r bits

    Private mt(n - 1) As Integer
    Private mti As Integer
    ''' <summary>
    ''' XX(0) stays 0 and XX(1) holds MATRIX_A, so indexing by the low bit of y0 applies the matrix
    ''' only to odd words.
    ''' </summary>
    Private XX(1) As Integer
    Private initialized As Boolean
    Private Const INT_32_MOD As Double = 4294967296.0# ' 2 ^ 32
    Private Const SIGN_32_BIT_MASK As Double = 2147483648.0# ' 2 ^ 31
    Private Const BIT_16_RND_MAXIMUM As Double = 65536.0# ' 2 ^ 16
    Private Const BIT_15_RND_MAXIMUM As Double = 32768.0#
    Private Const UNSIGNED_MODIFIER As Double = 4294967295.0# ' = 2 ^ 32 - 1
    Private Const TEMPERING_MASK_B As Integer = &H9D2C5680
    Private Const TEMPERING_MASK_C As Integer = &HEFC60000
    Private Const TEMPERING_SHIFT_U As Short = 11
    ''' <summary>
    ''' ShiftBits shifts right for a positive count and left for a negative one, so S and T are left
    ''' shifts by 7 and 15.
    ''' </summary>
    Private Const TEMPERING_SHIFT_S As Short = -7
    Private Const TEMPERING_SHIFT_T As Short = -15
    Private Const TEMPERING_SHIFT_L As Short = 18


    Private Enum BitOperation As Integer
        [And] = 0
        [Or] = 1
        [Xor] = 2
    End Enum

    Public Sub Randomize(Optional ByVal d As Double = 0)
        ' An mti of n + 1 marks the state as unseeded. The next draw then seeds from the clock,
        ' unless a positive seed follows here.
        mti = n + 1
        XX(1) = MATRIX_A

        If d > 0 Then
            SeedState(-d)
        End If

        initialized = True
    End Sub
    ' //Takes a non-zero dSeedValue and creates the mt() array of seed values.
    Public Sub SeedState(ByVal d As Double)
        Dim positiveSeed As Integer
        ' Keeps the last seed across calls.
        Static l As Double
        Dim originalSeed As Double

        If Not initialized Then
            Randomize(0)
        End If

        positiveSeed = 1
        originalSeed = d
        ' A negative seed uses its absolute value and always reseeds. Zero becomes 1.
        If originalSeed < 0 Then
            d = -d
            positiveSeed = 0
        ElseIf originalSeed = 0 Then
            d = 1
        End If
        ' Repeating the last non-negative seed leaves the state untouched, so the stream continues
        ' rather than restarting.
        If positiveSeed <> 0 AndAlso l = d Then
            Exit Sub
        End If
        l = d

        ' A non-integral seed keeps two decimals: 12.345 becomes 1234.
        If CLng(d) / 1 <> d / 1 Then d = Int(d * 100)

        mt(0) = ToSignedInt32(BitOp(d, UNSIGNED_MODIFIER, BitOperation.[And]))
        mti = 1

        '//Initialize array with new seed:
        Do While mti < n
            ' Each word is 69069 times the previous one, modulo 2^32. The product stays below
            ' 2^53, so the Double arithmetic is exact.
            mt(mti) = ToSignedInt32(BitOp(69069 * ToUnsignedDouble(mt((mti - 1))), UNSIGNED_MODIFIER, BitOperation.[And]))
            mti += 1
        Loop
    End Sub
    '
    '// Returns a seed value from the current date and time.
    '// You can seed the random generator with this value,
    '// so the series won't be repeated.
    '//
    Public Function GetTimeSeed() As Double
        GetTimeSeed = Now().ToOADate * 1000 + DateAndTime.Timer() * 100
    End Function
    '
    Public Function NextUInt32() As Double
        Dim y0 As Integer
        Dim kk As Integer

        If Not initialized Then
            Call Randomize()
        End If

        '//Mersenne Twister:
        If mti >= n Then '//Generate n at a time.
            ' An mti of n + 1 occurs only before any seeding. The clock seed then fills mt before
            ' the first regeneration.
            If mti >= n + 1 Then SeedState(GetTimeSeed())
            ' The twist runs in three pieces so it never reads past the end of mt. The first loop
            ' reads ahead, the second wraps with kk + m - n, and the last word pairs with mt(0).
            For kk = 0 To n - m - 1
                ' Joins the top bit of one word with the low 31 bits of the next.
                y0 = ((mt(kk) And UPPER_MASK) Or (mt(kk + 1) And LOWER_MASK))
                ' The shift works on the unsigned value, so a zero enters at the top instead of a
                ' copy of the sign bit.
                mt(kk) = mt(kk + m) Xor ToSignedInt32(ShiftBits(ToUnsignedDouble(y0), 1)) Xor XX(y0 And &H1)
            Next kk
            For kk = n - m To n - 2
                y0 = ((mt(kk) And UPPER_MASK) Or (mt(kk + 1) And LOWER_MASK))
                mt(kk) = mt(kk + m - n) Xor ToSignedInt32(ShiftBits(ToUnsignedDouble(y0), 1)) Xor XX(y0 And &H1)
            Next kk
            y0 = ((mt(n - 1) And UPPER_MASK) Or (mt(0) And LOWER_MASK))
            mt(n - 1) = mt(m - 1) Xor ToSignedInt32(ShiftBits(ToUnsignedDouble(y0), 1)) Xor XX(y0 And &H1)
            mti = 0
        End If
        ' Tempering mixes only the output value; mt itself is unchanged.
        y0 = mt(mti)
        y0 = y0 Xor ToSignedInt32(ShiftBits(ToUnsignedDouble(y0), TEMPERING_SHIFT_U))
        y0 = y0 Xor (ToSignedInt32(ShiftBits(ToUnsignedDouble(y0), TEMPERING_SHIFT_S)) And TEMPERING_MASK_B)
        y0 = y0 Xor (ToSignedInt32(ShiftBits(ToUnsignedDouble(y0), TEMPERING_SHIFT_T)) And TEMPERING_MASK_C)
        y0 = y0 Xor ToSignedInt32(ShiftBits(ToUnsignedDouble(y0), TEMPERING_SHIFT_L))
        mti += 1

        ' The result ranges from 0 to 4294967295, held as a Double.
        NextUInt32 = ToUnsignedDouble(y0)
    End Function

    Public Function NextSingle() As Single
        ' Dividing by 2^32 gives a value below 1, but Single rounding turns 4294967295 /
        ' 4294967296 into exactly 1.
        NextSingle = CSng(NextUInt32() / INT_32_MOD)
    End Function

    Public Function NextSingleBetween(ByVal minValue As Single, ByVal maxValue As Single) As Single
        NextSingleBetween = CSng(NextUInt32() / INT_32_MOD)
        NextSingleBetween = ((maxValue - minValue) * NextSingleBetween) + minValue
    End Function

    Public Function NextDouble() As Double
        ' The largest result is 4294967295 / 4294967296, just below 1.
        NextDouble = NextUInt32() / INT_32_MOD
    End Function


    Public Function NextDoubleBetween(ByVal minValue As Double, ByVal maxValue As Double) As Double
        NextDoubleBetween = NextUInt32() / INT_32_MOD
        NextDoubleBetween = ((maxValue - minValue) * NextDoubleBetween) + minValue
    End Function

    Public Function NextInt32() As Integer
        Dim l0 As Double

        l0 = NextUInt32()

        ' Values of 2^31 and above wrap to negatives: 4294967295 gives -1.
        If l0 >= SIGN_32_BIT_MASK Then
            NextInt32 = CInt(l0 - INT_32_MOD)
        Else
            NextInt32 = CInt(l0)
        End If
    End Function

    Public Function NextInt32Between(ByVal minValue As Integer, ByVal maxValue As Integer) As Integer
        Dim l0 As Double

        l0 = NextUInt32()

        If l0 >= SIGN_32_BIT_MASK Then
            NextInt32Between = CInt(l0 - INT_32_MOD)
        Else
            NextInt32Between = CInt(l0)
        End If

        ' CInt rounds to nearest, so both minValue and maxValue can be returned.
        NextInt32Between = CInt(NextDouble() * (maxValue - minValue)) + minValue
    End Function

    Public Function NextInt16() As Short
        Dim l0 As Double

        ' Keeps the top 16 bits (0 to 65535), then maps 32768 and above to negatives: 65535 gives
        ' -1.
        l0 = Int(NextUInt32() / BIT_16_RND_MAXIMUM)

        If l0 >= BIT_15_RND_MAXIMUM Then
            NextInt16 = CShort(l0 - BIT_16_RND_MAXIMUM)
        Else
            NextInt16 = CShort(l0)
        End If
    End Function

    Public Function NextInt32Inclusive(ByVal minValue As Integer, ByVal maxValue As Integer) As Integer
        ' Int floors, so each value from minValue to maxValue is equally likely. With 1 and 6,
        ' Int(u * 6) + 1 gives 1 to 6.
        NextInt32Inclusive = CInt(Int(NextDouble() * (maxValue + 1 - minValue)) + minValue)
    End Function

    Public Function NextByte() As Byte
        ' Dividing by 2^24 keeps the top 8 bits, giving 0 to 255.
        NextByte = CByte(CShort(Int(NextUInt32() / (BIT_16_RND_MAXIMUM * 256)) And &HFFS))
    End Function

    Public Function NextByteBetween(ByVal minValue As Byte, ByVal maxValue As Byte) As Byte
        ' CByte rounds to nearest, so the result runs from minValue to maxValue inclusive.
        NextByteBetween = CByte((CShort(maxValue) - CShort(minValue)) * NextDouble() + minValue)
    End Function

    Private Function ShiftBits(ByVal d0 As Double, ByVal shift As Double) As Double
        '// ****************************************
        '// Number "power" binary right/left shifter
        '// One method to shift a number,
        '// achieve the effect of VB6 << and >>
        '// Values are operated in "Double"
        '// as possible because result of combining
        '// operators (And, Or, Xor) in "Integer" causes
        '// many problems.
        '// ****************************************

        Dim lDirection As Integer

        lDirection = Math.Sign(shift)

        ' A right shift floors the quotient. A left shift is masked to 32 bits, so
        ' ShiftBits(2147483648, -1) gives 0.
        If lDirection = 1 Then
            '// >>
            ShiftBits = Int(d0 / (2 ^ (Math.Abs(shift))))
        Else
            '// <<
            ShiftBits = BitOp(d0 * (2 ^ (Math.Abs(shift))), UNSIGNED_MODIFIER, BitOperation.[And])
        End If

    End Function

    ''' <summary>
    ''' Returns an unsigned value from 0 to 4294967295, so a signed result of -1 comes back as
    ''' 4294967295.
    ''' </summary>
    Private Function BitOp(ByVal d0 As Double, ByVal d1 As Double, ByVal operation As BitOperation) As Object
        '// ***********************************
        '// Number "logical" operator
        '// A replacement routine for VB6
        '// bit operators (And, Or, Xor).
        '// Input values are by "Double" and
        '// shifted to 32 bit range to avoid overflow,
        '// then evaluated by using Long Integer (Int32)
        '// ***********************************

        Dim l1 As Integer
        Dim l2 As Integer

        '// Take lowest 32 bits & remove fraction
        If d0 >= INT_32_MOD Then
            ' Keeps the remainder modulo 2^32. Dividing and multiplying by a power of two is exact
            ' for whole numbers below 2^53.
            d0 = (d0 / INT_32_MOD - Int(d0 / INT_32_MOD)) * INT_32_MOD
        End If

        If d1 >= INT_32_MOD Then
            d1 = (d1 / INT_32_MOD - Int(d1 / INT_32_MOD)) * INT_32_MOD
        End If

        '// Convert to signed 32 bit
        If d0 >= SIGN_32_BIT_MASK Then
            l1 = CInt(d0 - INT_32_MOD)
        Else
            l1 = CInt(d0)
        End If
        If d1 >= SIGN_32_BIT_MASK Then
            l2 = CInt(d1 - INT_32_MOD)
        Else
            l2 = CInt(d1)
        End If

        '// Evaluate
        Select Case operation
            Case BitOperation.[And]
                '// AND operation
                l1 = l1 And l2
            Case BitOperation.[Or]
                '// OR operation
                l1 = l1 Or l2
            Case Else
                '// XOR operation
                l1 = l1 Xor l2
        End Select

        '// Return value
        BitOp = CDbl(l1 And &HFFFF) + ((l1 And &HFFFF0000) \ &H10000 And &HFFFF) * BIT_16_RND_MAXIMUM
    End Function


    ''' <summary>
    ''' A zero argument is replaced by the seconds since midnight. Because l0 is ByRef, the caller's
    ''' variable receives that value.
    ''' </summary>
    Public Sub SeedSingleFromTimer(ByRef l0 As Single)
        '// Alternative routine of "Randomize value"

        If l0 = 0! Then l0 = CSng(DateAndTime.Timer())
        SeedState(l0)

    End Sub


    Public Function NextSingleUnit() As Single
        '// Alternative routine of Rnd()

        NextSingleUnit = CSng(NextDouble())
    End Function

    ''' <summary>
    ''' Uses VB's own Rnd, whose state is separate from mt. A range of 0 draws a new number, whereas
    ''' Rnd(0) would repeat the last one.
    ''' </summary>
    Public Function NextVbRandom(ByRef range As Single) As Single
        '// Alternative routine of Rnd(range)

        If range = 0 Then
            NextVbRandom = Rnd()
        Else
            NextVbRandom = Rnd(range)
        End If

    End Function

    Public Sub SeedFromText(ByRef text As String, ByRef l0 As Integer)
        Dim numberText As String
        Dim l1 As Double

        If IsNumeric(text) Then
            l1 = CDbl(text)

            numberText = CStr(l1)

            l1 = Int(Math.Abs(SpecialFunctions.NormalizeNumericString(numberText)))

            ' Seeds outside 1 to 32000 become 1111.
            If l1 > 32000 Or l1 < 1 Then l1 = 1111

            ' Stored negated so SeedState reseeds even when this seed equals the previous one. The
            ' caller's l0 receives it.
            l0 = -Math.Abs(CInt(l1))
        Else
            ' Timer seconds are brought down to at most 32000: 70000 becomes 6000.
            l0 = CInt(DateAndTime.Timer())
            While l0 > 32000
                l0 -= 32000
            End While
        End If

        'Randomize the stream
        Call NextVbRandom(CSng(-Math.Abs(l0)))
        ' Rnd gets a negative argument, which reseeds it, and the twister gets l0, so both are
        ' seeded from the same number.
        Call SeedSingleFromTimer(CSng(l0))

    End Sub

    Private Function ToSignedInt32(ByVal d As Double) As Integer
        Dim l0 As Double

        ' Drops the fraction first. Input is expected from 0 up to 2^32, and 4294967295 maps to
        ' -1.
        d = Int(d)

        l0 = d

        If l0 >= SIGN_32_BIT_MASK Then
            ToSignedInt32 = CInt(l0 - INT_32_MOD)
        Else
            ToSignedInt32 = CInt(l0)
        End If
    End Function

    Private Function ToUnsignedDouble(ByVal a As Integer) As Double
        ' The inverse of ToSignedInt32: -1 gives 4294967295. The high half is taken separately so
        ' the sign bit adds 2^31 instead of a negative amount.
        ToUnsignedDouble = CDbl(a And &HFFFF) + ((a And &HFFFF0000) \ &H10000 And &HFFFF) * BIT_16_RND_MAXIMUM
    End Function

End Module
End Namespace
