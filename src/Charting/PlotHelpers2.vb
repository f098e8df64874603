' Builds the major and minor tick values and text labels for the linear and logarithmic axes of a
' scatter plot, picks how many decimals those labels show, and supplies small GDI+ drawing and
' fill helpers. Axis set-up runs in order: LoadAxisSettings turns the typed limit, line and
' reference-point strings into numbers, with AppGlobals.MinDoubleLimit as the "not set" marker.
' LayoutAxisLabels then dispatches on Ref.MajorType to SetupLinearAxis, SetupRefPointAxis,
' SetupStepAxis or SetupDataAxis. Each of those fills Ref.RefValue and Ref.RefLab, calling
' ComputeDecimals when Ref.DecimalsIn is 0, and the minor-tick routines then fill Ref.MinorValue.
' They share state through the ByRef AxisParmsType passed in and a few AppGlobals values, and
' tick, label and gradient arrays are read from index 1 with slot 0 left unused.
Imports Charting.Charting2

Namespace Charting
Module PlotHelpers2

    ''' <summary>
    ''' Returns 0 for an empty list, for values that are all whole, or for a span over 100.
    ''' Otherwise it tries patterns from 10 decimals down to 1 and returns the first count at which
    ''' some formatted value's last character differs from resource string 1949. When that happens
    ''' already at 10 decimals, it estimates the count from the average gap between values instead.
    ''' </summary>
    Public Function ComputeDecimals(ByVal majorType As Integer, ByVal count As Integer, _
                                    ByVal values() As Double) As Integer
        ' ---------------------------------------------------
        ' Finds the number of decimals to display the axis labels
        '  given the values displayed on the axis
        ' ---------------------------------------------------
        Dim sCounter As Integer
        Dim sFormatStr As String
        Dim NumChar, LogMin, LogNum, LogNumChar As Integer
        Dim Average, Difference As Double
        Dim txtNum As String
        Dim MinusFound, Nice As Boolean

        Nice = True
        ' Returning here keeps the loops below from reading values(1) when the list is empty.
        If count = 0 Then
            ComputeDecimals = 0
            Exit Function
        End If

        'CHECK NICENESS OF LINEAR SCALE VALUES
        For sCounter = 1 To count
            ' A value counts as whole when it lies within a billionth of the span of its rounding
            ' (a major unit of 0.07 shifted to 7.0000000000000009 gives whole ticks).
            If Math.Abs(values(sCounter) - Math.Round(values(sCounter))) > Math.Abs(values(count) - values(1)) * 0.000000001 Then
                Nice = False
                Exit For
            End If
        Next sCounter

        ' The span uses only the first and last entries, so it is the full range only when the
        ' values arrive in order; SetupLinearAxis sorts them before calling.
        Difference = Math.Abs(values(count) - values(1))

        Const Tol As Double = 100.0
        ' A span over 100 counts as nice even when values have fractions.
        If Difference > Tol Then
            Nice = True
        End If

        ' Whole values, and any values over a span above 100, get no decimals; the others go on to
        ' the decimal search.
        If Nice Then
            ComputeDecimals = 0
            Exit Function
        End If

        ' ----- GET NUMBER OF DECIMALS -----
        ComputeDecimals = 11

        ' The result set to 11 just above survives only if every value ends in the resource
        ' character at every pattern from 10 decimals down to 1. The first pattern where a value
        ' ends differently sets the result and stops both loops.
        For LogNumChar = 10 To 1 Step -1
            ' Each pass asks PlotMath.BuildDigitPattern for a pattern with LogNumChar decimals, so
            ' fewer decimals are tried only while all values still end in the resource character.
            sFormatStr = PlotMath.BuildDigitPattern(LogNumChar, 20, True)

            MinusFound = True
            For LogNum = 1 To count
                txtNum = Format(values(LogNum), sFormatStr)
                NumChar = Len(txtNum)
                ' Right(txtNum, 1) is the last character of the formatted text; a single value
                ' that differs is enough to settle this decimal count.
                If Right(txtNum, 1) <> StringTable5.GetResourceId(1949) Then
                    MinusFound = False
                    ComputeDecimals = LogNumChar
                    Exit For
                End If
            Next

            If MinusFound = False Then Exit For
        Next

        ' A result of exactly 10 means a value already differed at the longest pattern, so the
        ' count is estimated from the spacing of the values instead.
        If ComputeDecimals = 10 Then

            Average = 0
            For sCounter = 2 To count
                Average = Average + (values(sCounter) - values(sCounter - 1))
            Next
            ' The gaps add up to values(count) - values(1), so Average is that span divided by
            ' count, not by the number of gaps; for 0, 0.01 and 0.02 it is 0.02 / 3, about 0.0067.
            Average = Average / count

            ' Continuing the example, log10 of 0.0067 is about -2.17, whose floor gives LogMin -3
            ' and therefore 4 decimals below.
            LogMin = CInt(Math.Floor(SpecialFunctions.SafeLog10(Average)))
            ' An average step of 1 or more always gives 2 decimals.
            If LogMin >= 0 Then
                ComputeDecimals = 2
                Exit Function
            End If

            ComputeDecimals = Math.Abs(LogMin) + 1
            ' Average steps below 1E-10 would ask for more than 10 decimals; they are held to 10.
            If ComputeDecimals > 10 Then
                ComputeDecimals = 10
            End If
        End If

    End Function

    ''' <summary>
    ''' Lets the user edit a fill through the FillColorFrm dialog, which blocks until it closes. The
    ''' form receives AppHelpers.DeepClone of the fill and the result comes back through DeepClone
    ''' again.
    ''' </summary>
    Public Sub ShowFillColorDialog( _
        ByRef fill As FillStructure)

        ' open user form with a copy of the fill
        Dim fillForm As PASS_2010.FillColorFrm
        ' fillForm and the later My.Forms.FillColorFrm references all name the project's default
        ' instance of the form.
        fillForm = My.Forms.FillColorFrm
        fillForm._fill = AppHelpers.DeepClone(fill)

        Dim result As DialogResult = My.Forms.FillColorFrm.ShowDialog()

        ' take the fill held by the form
        If Not My.Forms.FillColorFrm.DialogCancelled Then
            ' The caller's fill is replaced only when DialogCancelled is False. Otherwise it keeps
            ' the value passed in.
            With My.Forms.FillColorFrm
                fill = AppHelpers.DeepClone(._fill)
            End With
        End If

        ' finish
        My.Forms.FillColorFrm.Dispose()

    End Sub

    ''' <summary>
    ''' Mode 0 puts each band edge in the upper band and mode 1 in the lower one, so 10 gives 1
    ''' (scaled 10) in mode 0 but 10 (scaled 100) in mode 1. Zero, negative values and modes other
    ''' than 0 and 1 return 1.
    ''' </summary>
    Public Function ComputeScaleFactor(ByVal mode As Integer, _
                                       ByVal value As Double) As Double
        ' -------------------------------------------------------
        ' Computes the power of ten that scales value to a
        '  number between 10 and 100
        ' -------------------------------------------------------
        Dim D_2 As Double
        Dim Nice As Double
        Dim LogD, Z As Integer

        Nice = 1.0#
        D_2 = CDbl(value)

        Select Case mode
            Case 0
                ' Non-positive values skip every band and keep Nice at 1, which ComputeTickValues
                ' meets when lowValue is 0.
                If value > 0 Then
                    If value < 1 Then
                        ' Below 1 the factor comes from the exponent: 0.03 has floor(log10) -2,
                        ' giving 1000 and a scaled value of 30.
                        LogD = CInt(Math.Floor(SpecialFunctions.SafeLog10(value)))
                        Nice = 10 ^ (1 - LogD)
                        Exit Select
                    End If
                    ' Exactly 1 gets 100, so it scales to 100 rather than to 10.
                    If value = 1 Then
                        Nice = 100.0#
                        Exit Select
                    End If
                    ' From here each band divides by ten more: 5 gives 10 (scaled 50), and 250
                    ' gives 0.1 (scaled 25).
                    If value < 10 Then
                        Nice = 10.0#
                        Exit Select
                    End If
                    If value < 100 Then
                        Nice = 1.0#
                        Exit Select
                    End If
                    If value < 1000 Then
                        Nice = 0.1
                        Exit Select
                    End If
                    If value < 10000 Then
                        Nice = 0.01
                        Exit Select
                    End If
                    If value < 100000 Then
                        Nice = 0.001
                        Exit Select
                    End If
                    If value < 1000000 Then
                        Nice = 0.0001
                        Exit Select
                    End If
                    If value < 10000000 Then
                        Nice = 1.0E-05
                        Exit Select
                    End If
                    ' Past the fixed bands the exponent formula is used again. Example: 3E7 has
                    ' floor(log10) 7, which gives 1E-06 and a scaled value of 30.
                    LogD = CInt(Math.Floor(SpecialFunctions.SafeLog10(value)))
                    Nice = 10 ^ (1 - LogD)
                End If
            Case 1
                If value > 0 Then
                    If value < 1 Then
                        Z = CInt(Math.Floor(SpecialFunctions.SafeLog10(value)))
                        Nice = 10 ^ (1 - Z)
                        Exit Select
                    End If
                    If value = 1 Then
                        Nice = 100.0#
                        Exit Select
                    End If
                    ' Mode 1 uses <= at each edge, so an exact power of ten lands in the lower
                    ' band and scales to 100: 1000 gives 0.1 here but 0.01 in mode 0.
                    If value <= 10 Then
                        Nice = 10.0#
                        Exit Select
                    End If
                    If value <= 100 Then
                        Nice = 1.0#
                        Exit Select
                    End If
                    If value <= 1000 Then
                        Nice = 0.1
                        Exit Select
                    End If
                    If value <= 10000 Then
                        Nice = 0.01
                        Exit Select
                    End If
                    If value <= 100000 Then
                        Nice = 0.001
                        Exit Select
                    End If
                    If value <= 1000000 Then
                        Nice = 0.0001
                        Exit Select
                    End If
                    If value <= 10000000 Then
                        Nice = 1.0E-05
                        Exit Select
                    End If
                    ' Above 1E7 mode 1 also falls back to the exponent formula, which for an exact
                    ' power such as 1E8 gives 1E-07 and a scaled value of 10, not 100.
                    LogD = CInt(Math.Floor(SpecialFunctions.SafeLog10(value)))
                    Nice = 10 ^ (1 - LogD)
                End If
        End Select
        ComputeScaleFactor = Nice
    End Function

    ''' <summary>
    ''' Sets the Meta.Show flags for the sides of the plot, each through SetLabelOffsets. The bottom
    ''' axis's Line and Ref states decide ShowAxisLeft and ShowAxisRight, and the left axis's states
    ''' decide ShowAxisBottom and ShowAxisTop.
    ''' </summary>
    Public Sub SyncAxisVisibility( _
        ByRef plot As ScatterPlotType)

        ' set linear axis labels and boxes
        SetLabelOffsets( _
                            plot.AxisBottom.Line.Active, _
                            plot.AxisBottom.Ref.Active, _
                            plot.Meta.ShowAxisLeft, _
                            plot.Meta.ShowAxisRight)

        SetLabelOffsets( _
                            plot.AxisLeft.Line.Active, _
                            plot.AxisLeft.Ref.Active, _
                            plot.Meta.ShowAxisBottom, _
                            plot.Meta.ShowAxisTop)

    End Sub

    ''' <summary>
    ''' Character width for a label with the given decimals: decimals * 11 / 6 plus a step bonus,
    ''' with CInt rounding halves to even. Example: 3 decimals gives 5.5 plus 1, 6.5, which rounds to
    ''' 6. Zero or negative decimals add 6.
    ''' </summary>
    Public Function ClassifyRange( _
        ByVal decimals As Integer) As Integer
        ' -------------------------------------------------
        ' yields numchar, the number of characters to show
        '  given the number of decimals displayed
        ' -------------------------------------------------
        Dim char1 As Integer
        ' Decimals above 100 also land in Case Else and add 6, the same as zero or negative
        ' values. 8 decimals give 14.67 plus 2, which CInt rounds to 17.
        Select Case decimals
            Case 1 To 7
                char1 = 1
            Case 8 To 15
                char1 = 2
            Case 16 To 29
                char1 = 3
            Case 30 To 50
                char1 = 4
            Case 51 To 100
                char1 = 5
            Case Else
                char1 = 6
        End Select
        ClassifyRange = CInt(decimals * 11 / 6 + char1)
    End Function

    Public Sub UniqueStrings( _
                            ByRef count As Integer, _
                            ByRef values() As String)

        Dim s As String
        Dim n As Integer
        Dim c, sCounter, sCounterTemp As Integer

        Dim sStringArray() As Object
        ReDim sStringArray(n)

        c = 0
        For sCounter = 0 To n - 1
            If (s <> "") Then
                c = c + 1
                sStringArray(c) = s
            End If
        Next

        ReDim values(n)

        count = 0
        For sCounter = 0 To n - 1
            If (s <> "") Then
                For sCounterTemp = 1 To c
                    If s = sStringArray(sCounterTemp) Then
                        count = count + 1
                        values(count) = s
                        Exit For
                    End If
                Next sCounterTemp
            End If
        Next sCounter

        ReDim Preserve values(count)
        ReDim sStringArray(0)
        s = ""

    End Sub

    ''' <summary>
    ''' Writes a complete three-stop radial gradient into fill, replacing any existing stops. Unlike
    ''' InitDefaultFill, it neither checks nor sets Initialized.
    ''' </summary>
    Public Sub InitGradientFill(ByRef bounds As RectangleF, ByRef fill As FillStructure)
        ' ------------------------------------------------------
        ' initializes the default gradient fill of the scatter plot
        ' ------------------------------------------------------
        fill.SolidColor = Color.AliceBlue
        fill.Bounds = bounds
        fill.BrushType = PassFillStyleConstants.pGradient
        fill.GradientType = LinearGradientModeEnum.InternalRadial
        fill.Center.X = 50
        fill.Center.Y = 50
        fill.Angle = 45
        fill.Gradient.N = 3
        ' Color and Position are sized to N + 1 so that stops 1 to N fit. Both must hold N
        ' entries, since GetFillArgb indexes Color from N.
        ReDim fill.Gradient.Color(fill.Gradient.N)
        fill.Gradient.Color(1) = Color.Red
        fill.Gradient.Color(2) = Color.Yellow
        fill.Gradient.Color(3) = Color.Blue
        ReDim fill.Gradient.Position(fill.Gradient.N)
        fill.Gradient.Position(1) = 0
        fill.Gradient.Position(2) = 0.5
        fill.Gradient.Position(3) = 1

    End Sub

    ''' <summary>
    ''' Returns a new width by height bitmap in which only the inner rectangle, inset by margin on
    ''' every side, is painted in fillColor. For example, margin 2 on 20 by 10 paints 16 by 6 at (2,
    ''' 2). The border keeps the initial pixels of a new Bitmap, and the caller owns and disposes
    ''' the result.
    ''' </summary>
    Public Function CreateSolidBitmap(ByVal margin As Integer, ByVal width As Integer, _
                                      ByVal height As Integer, ByVal fillColor As Color) As Bitmap
        ' --------------------------------------------------
        ' just creates a bitmap filled with fillColor
        ' --------------------------------------------------
        Dim fillBrush As Brush
        fillBrush = New SolidBrush(fillColor)
        CreateSolidBitmap = New Bitmap(width, height)
        Dim gr As Graphics = Graphics.FromImage(CreateSolidBitmap)
        gr.FillRectangle(fillBrush, margin, margin, width - 2 * margin, height - 2 * margin)
        gr.Dispose()
    End Function

    ''' <summary>
    ''' The span is scaled into the tens band by powers of ten and matched against a table of spans
    ''' that have tidy offsets. The chosen offsets are scaled back and added to lowValue. ticks(1)
    ''' and ticks(tickCount) are exactly lowValue and highValue, and tickCount is between 4 and 10.
    ''' </summary>
    Public Sub ComputeTickValues( _
        ByVal lowValue As Double, _
        ByVal highValue As Double, _
        ByRef tickCount As Integer, _
        ByRef ticks() As Double)

        ' -------------------------------------------------------
        ' Computes nicely spaced tick values between lowValue
        '   and highValue
        ' -------------------------------------------------------
        Dim Nice, Over, Ratio As Double

        ' Mode 0 is used on the low end and mode 1 on the high end; a lowValue of 0 or below gives
        ' Nice = 1.
        Nice = ComputeScaleFactor(0, lowValue)
        Over = ComputeScaleFactor(1, highValue)
        ' Ratio, taken from SpecialFunctions.Minimum of the two factors, is the first scaling
        ' applied to the span.
        Ratio = SpecialFunctions.Minimum(Nice, Over)

        Dim Scale As Double
        Scale = (highValue - lowValue) * Ratio
        Dim M, Scaled As Double
        ' M brings Scale into the tens band a second time; with mode 1, a span of exactly 1, 10,
        ' 100 and so on scales to 100.
        M = ComputeScaleFactor(1, Scale)
        ' Rounded so that a span such as 0.14, which scales to 14.000000000000002, finds its row.
        Scaled = Math.Round(Scale * M, 9)
        ' Pts holds offsets from 0 in scaled units and, unlike ticks, is indexed from 0.
        Dim Pts() As Double
        ' Only a scaled span that is one of these whole numbers uses a table row; a span such as
        ' 37.5 falls to Case Else.
        Select Case Scaled
            ' Example: 20 to 80 gives factors of 1, Scaled 60 and the row for 60, so the ticks are
            ' 20, 30, 40 and so on up to 80. In each row only Pts(1) to Pts(tickCount - 2) are
            ' read, since both ends come straight from lowValue and highValue.
            Case 10
                tickCount = 6
                ReDim Pts(5)
                Pts(0) = 0
                Pts(1) = 2
                Pts(2) = 4
                Pts(3) = 6
                Pts(4) = 8
                Pts(5) = 10
            Case Is = 12
                tickCount = 7
                ReDim Pts(6)
                Pts(0) = 0
                Pts(1) = 2
                Pts(2) = 4
                Pts(3) = 6
                Pts(4) = 8
                Pts(5) = 10
                Pts(6) = 12
            Case Is = 14
                tickCount = 8
                ReDim Pts(7)
                Pts(0) = 0
                Pts(1) = 2
                Pts(2) = 4
                Pts(3) = 6
                Pts(4) = 8
                Pts(5) = 10
                Pts(6) = 12
                Pts(7) = 14
            Case Is = 15
                tickCount = 4
                ReDim Pts(3)
                Pts(0) = 0
                Pts(1) = 5
                Pts(2) = 10
                Pts(3) = 15
            Case Is = 16
                tickCount = 5
                ReDim Pts(4)
                Pts(0) = 0
                Pts(1) = 4
                Pts(2) = 8
                Pts(3) = 12
                Pts(4) = 16
            Case Is = 18
                tickCount = 7
                ReDim Pts(6)
                Pts(0) = 0
                Pts(1) = 3
                Pts(2) = 6
                Pts(3) = 9
                Pts(4) = 12
                Pts(5) = 15
                Pts(6) = 18
            Case Is = 20
                tickCount = 5
                ReDim Pts(4)
                Pts(0) = 0
                Pts(1) = 5
                Pts(2) = 10
                Pts(3) = 15
                Pts(4) = 20
            Case Is = 21
                tickCount = 8
                ReDim Pts(7)
                Pts(0) = 0
                Pts(1) = 3
                Pts(2) = 6
                Pts(3) = 9
                Pts(4) = 12
                Pts(5) = 15
                Pts(6) = 18
                Pts(7) = 21
            Case Is = 24
                tickCount = 7
                ReDim Pts(6)
                Pts(0) = 0
                Pts(1) = 4
                Pts(2) = 8
                Pts(3) = 12
                Pts(4) = 16
                Pts(5) = 20
                Pts(6) = 24
            Case Is = 25
                tickCount = 6
                ReDim Pts(5)
                Pts(0) = 0
                Pts(1) = 5
                Pts(2) = 10
                Pts(3) = 15
                Pts(4) = 20
                Pts(5) = 25
            Case Is = 26
                tickCount = 5
                ReDim Pts(4)
                Pts(0) = 0
                Pts(1) = 6.5
                Pts(2) = 13
                Pts(3) = 19.5
                Pts(4) = 26
            Case Is = 27
                tickCount = 10
                ReDim Pts(9)
                Pts(0) = 0
                Pts(1) = 3
                Pts(2) = 6
                Pts(3) = 9
                Pts(4) = 12
                Pts(5) = 15
                Pts(6) = 18
                Pts(7) = 21
                Pts(8) = 24
                Pts(9) = 27
            Case Is = 28
                tickCount = 5
                ReDim Pts(4)
                Pts(0) = 0
                Pts(1) = 7
                Pts(2) = 14
                Pts(3) = 21
                Pts(4) = 28
            Case Is = 30
                tickCount = 7
                ReDim Pts(6)
                Pts(0) = 0
                Pts(1) = 5
                Pts(2) = 10
                Pts(3) = 15
                Pts(4) = 20
                Pts(5) = 25
                Pts(6) = 30
            Case Is = 32
                tickCount = 5
                ReDim Pts(4)
                Pts(0) = 0
                Pts(1) = 8
                Pts(2) = 16
                Pts(3) = 24
                Pts(4) = 32
            Case Is = 35
                tickCount = 8
                ReDim Pts(7)
                Pts(0) = 0
                Pts(1) = 5
                Pts(2) = 10
                Pts(3) = 15
                Pts(4) = 20
                Pts(5) = 25
                Pts(6) = 30
                Pts(7) = 35
            Case Is = 36
                tickCount = 7
                ReDim Pts(6)
                Pts(0) = 0
                Pts(1) = 6
                Pts(2) = 12
                Pts(3) = 18
                Pts(4) = 24
                Pts(5) = 30
                Pts(6) = 36
            Case Is = 39
                tickCount = 4
                ReDim Pts(3)
                Pts(0) = 0
                Pts(1) = 13
                Pts(2) = 26
                Pts(3) = 39
            Case Is = 40
                tickCount = 5
                ReDim Pts(4)
                Pts(0) = 0
                Pts(1) = 10
                Pts(2) = 20
                Pts(3) = 30
                Pts(4) = 40
            Case Is = 42
                tickCount = 8
                ReDim Pts(7)
                Pts(0) = 0
                Pts(1) = 6
                Pts(2) = 12
                Pts(3) = 18
                Pts(4) = 24
                Pts(5) = 30
                Pts(6) = 36
                Pts(7) = 42
            Case Is = 44
                tickCount = 5
                ReDim Pts(4)
                Pts(0) = 0
                Pts(1) = 11
                Pts(2) = 22
                Pts(3) = 33
                Pts(4) = 44
            Case Is = 45
                tickCount = 4
                ReDim Pts(3)
                Pts(0) = 0
                Pts(1) = 15
                Pts(2) = 30
                Pts(3) = 45
            Case Is = 48
                tickCount = 7
                ReDim Pts(6)
                Pts(0) = 0
                Pts(1) = 8
                Pts(2) = 16
                Pts(3) = 24
                Pts(4) = 32
                Pts(5) = 40
                Pts(6) = 48
            Case Is = 49
                tickCount = 8
                ReDim Pts(7)
                Pts(0) = 0
                Pts(1) = 7
                Pts(2) = 14
                Pts(3) = 21
                Pts(4) = 28
                Pts(5) = 35
                Pts(6) = 42
                Pts(7) = 49
            Case Is = 50
                tickCount = 6
                ReDim Pts(5)
                Pts(0) = 0
                Pts(1) = 10
                Pts(2) = 20
                Pts(3) = 30
                Pts(4) = 40
                Pts(5) = 50
            Case Is = 51
                tickCount = 4
                ReDim Pts(3)
                Pts(0) = 0
                Pts(1) = 17
                Pts(2) = 34
                Pts(3) = 51
            Case Is = 52
                tickCount = 5
                ReDim Pts(4)
                Pts(0) = 0
                Pts(1) = 13
                Pts(2) = 26
                Pts(3) = 39
                Pts(4) = 52
            Case Is = 54
                tickCount = 7
                ReDim Pts(6)
                Pts(0) = 0
                Pts(1) = 9
                Pts(2) = 18
                Pts(3) = 27
                Pts(4) = 36
                Pts(5) = 45
                Pts(6) = 54
            Case Is = 55
                tickCount = 6
                ReDim Pts(5)
                Pts(0) = 0
                Pts(1) = 11
                Pts(2) = 22
                Pts(3) = 33
                Pts(4) = 44
                Pts(5) = 55
            Case Is = 56
                tickCount = 8
                ReDim Pts(7)
                Pts(0) = 0
                Pts(1) = 8
                Pts(2) = 16
                Pts(3) = 24
                Pts(4) = 32
                Pts(5) = 40
                Pts(6) = 48
                Pts(7) = 56
            Case Is = 57
                tickCount = 4
                ReDim Pts(3)
                Pts(0) = 0
                Pts(1) = 19
                Pts(2) = 38
                Pts(3) = 57
            Case Is = 60
                tickCount = 7
                ReDim Pts(6)
                Pts(0) = 0
                Pts(1) = 10
                Pts(2) = 20
                Pts(3) = 30
                Pts(4) = 40
                Pts(5) = 50
                Pts(6) = 60
            Case Is = 63
                tickCount = 8
                ReDim Pts(7)
                Pts(0) = 0
                Pts(1) = 9
                Pts(2) = 18
                Pts(3) = 27
                Pts(4) = 36
                Pts(5) = 45
                Pts(6) = 54
                Pts(7) = 63
            Case Is = 64
                tickCount = 5
                ReDim Pts(4)
                Pts(0) = 0
                Pts(1) = 16
                Pts(2) = 32
                Pts(3) = 48
                Pts(4) = 64
            Case Is = 65
                tickCount = 6
                ReDim Pts(5)
                Pts(0) = 0
                Pts(1) = 13
                Pts(2) = 26
                Pts(3) = 39
                Pts(4) = 52
                Pts(5) = 65
            Case Is = 66
                tickCount = 7
                ReDim Pts(6)
                Pts(0) = 0
                Pts(1) = 11
                Pts(2) = 22
                Pts(3) = 33
                Pts(4) = 44
                Pts(5) = 55
                Pts(6) = 66
            Case Is = 70
                tickCount = 8
                ReDim Pts(7)
                Pts(0) = 0
                Pts(1) = 10
                Pts(2) = 20
                Pts(3) = 30
                Pts(4) = 40
                Pts(5) = 50
                Pts(6) = 60
                Pts(7) = 70
            Case Is = 72
                tickCount = 7
                ReDim Pts(6)
                Pts(0) = 0
                Pts(1) = 12
                Pts(2) = 24
                Pts(3) = 36
                Pts(4) = 48
                Pts(5) = 60
                Pts(6) = 72
            Case Is = 75
                tickCount = 6
                ReDim Pts(5)
                Pts(0) = 0
                Pts(1) = 15
                Pts(2) = 30
                Pts(3) = 45
                Pts(4) = 60
                Pts(5) = 75
            Case Is = 76
                tickCount = 5
                ReDim Pts(4)
                Pts(0) = 0
                Pts(1) = 19
                Pts(2) = 38
                Pts(3) = 57
                Pts(4) = 76
            Case Is = 77
                tickCount = 8
                ReDim Pts(7)
                Pts(0) = 0
                Pts(1) = 11
                Pts(2) = 22
                Pts(3) = 33
                Pts(4) = 44
                Pts(5) = 55
                Pts(6) = 66
                Pts(7) = 77
            Case Is = 78
                tickCount = 7
                ReDim Pts(6)
                Pts(0) = 0
                Pts(1) = 13
                Pts(2) = 26
                Pts(3) = 39
                Pts(4) = 52
                Pts(5) = 65
                Pts(6) = 78
            Case Is = 80
                tickCount = 5
                ReDim Pts(4)
                Pts(0) = 0
                Pts(1) = 20
                Pts(2) = 40
                Pts(3) = 60
                Pts(4) = 80
            Case Is = 81
                tickCount = 4
                ReDim Pts(3)
                Pts(0) = 0
                Pts(1) = 27
                Pts(2) = 54
                Pts(3) = 81
            Case Is = 84
                tickCount = 7
                ReDim Pts(6)
                Pts(0) = 0
                Pts(1) = 14
                Pts(2) = 28
                Pts(3) = 42
                Pts(4) = 56
                Pts(5) = 70
                Pts(6) = 84
            Case Is = 85
                tickCount = 6
                ReDim Pts(5)
                Pts(0) = 0
                Pts(1) = 17
                Pts(2) = 34
                Pts(3) = 51
                Pts(4) = 68
                Pts(5) = 84
            Case Is = 88
                tickCount = 5
                ReDim Pts(4)
                Pts(0) = 0
                Pts(1) = 22
                Pts(2) = 44
                Pts(3) = 66
                Pts(4) = 88
            Case Is = 90
                tickCount = 7
                ReDim Pts(6)
                Pts(0) = 0
                Pts(1) = 15
                Pts(2) = 30
                Pts(3) = 45
                Pts(4) = 60
                Pts(5) = 75
                Pts(6) = 90
            Case Is = 95
                tickCount = 6
                ReDim Pts(5)
                Pts(0) = 0
                Pts(1) = 19
                Pts(2) = 38
                Pts(3) = 57
                Pts(4) = 76
                Pts(5) = 95
            Case Is = 96
                tickCount = 7
                ReDim Pts(6)
                Pts(0) = 0
                Pts(1) = 16
                Pts(2) = 32
                Pts(3) = 48
                Pts(4) = 64
                Pts(5) = 80
                Pts(6) = 96
            Case Is = 98
                tickCount = 8
                ReDim Pts(7)
                Pts(0) = 0
                Pts(1) = 14
                Pts(2) = 28
                Pts(3) = 42
                Pts(4) = 56
                Pts(5) = 70
                Pts(6) = 84
                Pts(7) = 98
            Case Is = 100
                tickCount = 6
                ReDim Pts(5)
                Pts(0) = 0
                Pts(1) = 20
                Pts(2) = 40
                Pts(3) = 60
                Pts(4) = 80
                Pts(5) = 100
            ' Any other scaled span is cut into four equal steps: 37.5 gives offsets 9.375, 18.75
            ' and 28.125, and five ticks.
            Case Else
                Dim W As Double = Scaled / 4.0#
                ReDim Pts(4)
                tickCount = 5
                Pts(0) = 0
                Pts(1) = 1 * W
                Pts(2) = 2 * W
                Pts(3) = 3 * W
                Pts(4) = Scaled
        End Select

        ' ticks is indexed from 1 to tickCount, so Pts(k - 1) lines up with ticks(k).
        ReDim ticks(tickCount)
        Dim Factor As Double
        ' Factor undoes both scalings by dividing by M and then by Ratio. Example: 0.2 to 0.5 has
        ' both factors 100, so Ratio is 100, Scale 30, M 1 and Scaled 30. Factor is 0.01, and the
        ' seven ticks step by 0.05 from 0.2 to 0.5.
        If M <> 0 And Over <> 0 Then
            Factor = (1 / M) / Ratio
        Else
            Factor = 1
        End If

        ticks(1) = lowValue
        ticks(tickCount) = highValue
        Dim k As Integer
        For k = 2 To tickCount - 1
            ' Inner ticks are each an offset added to lowValue through SpecialFunctions.AddExact;
            ' the two ends were set just above.
            ticks(k) = SpecialFunctions.AddExact(Pts(k - 1) * Factor, lowValue)
        Next
    End Sub

    ''' <summary>
    ''' Fills in the defaults only once. A fill already marked Initialized is returned untouched, so
    ''' repeated calls keep any later changes. A two-stop gradient is also set, which gradient
    ''' brushes and GetFillArgb read once BrushType changes.
    ''' </summary>
    Public Sub InitDefaultFill( _
        ByRef fill As FillStructure)
        ' default fill: solid black, gradient white to blue

        If fill.Initialized Then Exit Sub

        With fill
            .Initialized = True
            .SolidColor = Color.Black
            .BrushType = PassFillStyleConstants.pSolid
            .GradientType = LinearGradientModeEnum.InternalRadial
            .Center.X = 50
            .Center.Y = 50
            .Gradient.N = 2
            ' Stops are 1-based: Color and Position get N + 1 slots, with slot 0 unused.
            ReDim .Gradient.Color(.Gradient.N)
            .Gradient.Color(1) = Color.White
            .Gradient.Color(2) = Color.Blue
            ReDim .Gradient.Position(.Gradient.N)
            .Gradient.Position(1) = 0
            .Gradient.Position(2) = 1
            .Angle = 0
        End With

    End Sub


    ''' <summary>
    ''' Gives symbol groups 1 to plot.PD.NumGroups the same font number and resets each group's pen
    ''' and brush. symbols must have at least NumGroups + 1 slots, since slot 0 is skipped.
    ''' </summary>
    Public Sub AssignSymbolFonts(ByRef plot As ScatterPlotType, _
                                 ByRef symbols() As SymType, _
                                 ByRef fontNumber As Integer)

        Dim i As Integer
        For i = 1 To plot.PD.NumGroups
            symbols(i).Fontnum = fontNumber
            ResetPen(symbols(i).PN)
            PlotLayoutHelpers.ResetBrush(symbols(i).Brsh)
        Next
    End Sub

    ''' <summary>
    ''' Select Case tests equality, not a span, so IsInRange(5, 1, 10) is False while IsInRange(10,
    ''' 1, 10) is True.
    ''' </summary>
    Public Function IsInRange(ByVal value As Integer, _
                              ByVal first As Integer, _
                              ByVal second As Integer) As Boolean
        ' -------------------------------------------------
        ' determines if value = first OR value = second
        ' -------------------------------------------------
        IsInRange = False
        Select Case value
            Case first, second
                IsInRange = True
        End Select
    End Function

    ''' <summary>
    ''' Same equality test with three candidates; repeated candidates make no difference to the
    ''' result.
    ''' </summary>
    Public Function IsInRange(ByVal value As Integer, _
                              ByVal first As Integer, _
                              ByVal second As Integer, _
                              ByVal third As Integer) As Boolean
        ' -------------------------------------------------
        ' determines if value = first OR value = second OR value = third
        ' -------------------------------------------------
        IsInRange = False
        Select Case value
            Case first, second, third
                IsInRange = True
        End Select
    End Function

    ''' <summary>
    ''' Only a positive value and a positive base reach the division; otherwise the function returns
    ''' the Double default of 0. A base of 1 divides by Math.Log(1) = 0 and gives an infinite
    ''' result, or NaN when value is also 1.
    ''' </summary>
    Public Function LogBase(ByVal value As Double, _
                            ByVal baseValue As Double) As Double
        ' --------------------------------------------------------
        ' Computes Logarithm of value with base baseValue
        ' --------------------------------------------------------
        If value > 0 And baseValue > 0 Then
            LogBase = Math.Log(value) / Math.Log(baseValue)
        End If
    End Function

    ''' <summary>
    ''' labelFormat is ByVal and is replaced inside, so the caller's string never changes. Fixed
    ''' limits (MinPlot, MaxPlot) take precedence over the data. Without them, the data range is
    ''' widened to keep reference lines on the axis. After PlotHelpers.NormalizeInputRange, the
    ''' candidate ticks are read from dataBounds.X(1) to dataBounds.X(NumTicks).
    ''' </summary>
    Public Sub SetupLinearAxis( _
        ByRef axis As AxisParmsType, _
        ByVal labelFormat As String)

        ' Selects reference numbers for this axis from the data limits
        '    and any fixed plotting limits.  Sets the following:
        '  axis.Ref.Minimum = minimum plotting limit of axis
        '  axis.Ref.Maximum = maximum plotting limit of axis
        '  axis.Ref.MajorCount = number of major ticks
        '  axis.Ref.RefLab(i) = labels for major tick i
        '  axis.Ref.RefValue(i) = position of major tick i
        '  axis.Ref.Decimals = number of decimals for RefLab
        ' --------------------------------------------------
        Dim i As Integer = 0

        Dim dataBounds As MetaRefNumbersType

        ' Set limits for auto calculations - initialize
        dataBounds.DecimalsIn = axis.Ref.DecimalsIn
        ' MinMaxFixed records which ends are fixed: 0 none, 1 the minimum, 2 the maximum, 3 both,
        ' built by the two additions below.
        dataBounds.MinMaxFixed = 0   ' initial code -> no Fixed Lines

        ' get hard limits for minimum
        If axis.Ref.MinPlot = AppGlobals.MinDoubleLimit Then
            dataBounds.InMin = axis.Ref.Minimum
            ' MinDoubleLimit and LargeConstant, the values ParseNumberOrInfinity returns for blank
            ' or keyword text, mean no line. A real line below the data pulls InMin down, so
            ' Minimum 5 with MinLine 2 gives InMin 2.
            Select Case axis.Ref.MinLine
                Case AppGlobals.MinDoubleLimit, AppGlobals.LargeConstant
                Case Else
                    If axis.Ref.MinLine < dataBounds.InMin Then
                        dataBounds.InMin = axis.Ref.MinLine
                    End If
            End Select
            ' MaxLine is tested against the minimum as well, so a maximum line set below the data
            ' also lowers InMin.
            Select Case axis.Ref.MaxLine
                Case AppGlobals.MinDoubleLimit, AppGlobals.LargeConstant
                Case Else
                    If axis.Ref.MaxLine < dataBounds.InMin Then
                        dataBounds.InMin = axis.Ref.MaxLine
                    End If
            End Select

        Else ' fixed minimum
            dataBounds.InMin = axis.Ref.MinPlot
            ' code for FixedLines
            dataBounds.MinMaxFixed = 1
        End If

        '  get hard limits for maximum
        If axis.Ref.MaxPlot = AppGlobals.MinDoubleLimit Then
            dataBounds.InMax = axis.Ref.Maximum
            ' The same two lines can raise InMax by the mirror test, so a line above the data
            ' stays on the axis.
            Select Case axis.Ref.MinLine
                Case AppGlobals.MinDoubleLimit, AppGlobals.LargeConstant
                Case Else
                    If axis.Ref.MinLine > dataBounds.InMax Then
                        dataBounds.InMax = axis.Ref.MinLine
                    End If
            End Select
            Select Case axis.Ref.MaxLine
                Case AppGlobals.MinDoubleLimit, AppGlobals.LargeConstant
                Case Else
                    If axis.Ref.MaxLine > dataBounds.InMax Then
                        dataBounds.InMax = axis.Ref.MaxLine
                    End If
            End Select

        Else ' fixed maximum
            dataBounds.InMax = axis.Ref.MaxPlot
            ' code for FixedLines
            dataBounds.MinMaxFixed = dataBounds.MinMaxFixed + 2
        End If

        ' locate reference lines for axis
        PlotHelpers.NormalizeInputRange(dataBounds)

        ' sort tick marks for axis
        SortRoutines.SortDoubles(dataBounds.NumTicks, dataBounds.X)

        ' WHEN NO VALUES WERE OBTAINED, MAKE DECISIONS
        If dataBounds.NumTicks < 2 Then
            ' Fewer than two candidates leave no usable range, so the axis falls back to 0 to 10
            ' with ticks at 1 to 10. The filter below keeps all ten, and 0 gets no tick.
            axis.Ref.Minimum = 0
            axis.Ref.Maximum = 10
            dataBounds.NumTicks = 10
            ReDim dataBounds.X(dataBounds.NumTicks)
            For i = 1 To 10
                dataBounds.X(i) = i
            Next i
        Else
            ' An unfixed end takes the first or last sorted tick, and a fixed end keeps the typed
            ' limit. Ticks outside a fixed limit are therefore dropped by the filter further down.
            If axis.Ref.MinPlot = AppGlobals.MinDoubleLimit Then
                If axis.Ref.MaxPlot = AppGlobals.MinDoubleLimit Then
                    axis.Ref.Minimum = dataBounds.X(1)
                    axis.Ref.Maximum = dataBounds.X(dataBounds.NumTicks)
                Else
                    axis.Ref.Minimum = dataBounds.X(1)
                    axis.Ref.Maximum = axis.Ref.MaxPlot
                End If
            Else
                If axis.Ref.MaxPlot = AppGlobals.MinDoubleLimit Then
                    axis.Ref.Minimum = axis.Ref.MinPlot
                    axis.Ref.Maximum = dataBounds.X(dataBounds.NumTicks)
                Else
                    axis.Ref.Minimum = axis.Ref.MinPlot
                    axis.Ref.Maximum = axis.Ref.MaxPlot
                End If
            End If
        End If

        ' Set Number of decimal places
        If axis.Ref.DecimalsIn = 0 Then
            ' DecimalsIn 0 means automatic. Any other value stores the decimals plus one, so
            ' DecimalsIn 3 gives 2 decimals.
            axis.Ref.Decimals = ComputeDecimals(axis.Ref.MajorType, dataBounds.NumTicks, dataBounds.X)
        Else
            axis.Ref.Decimals = axis.Ref.DecimalsIn - 1
        End If

        ' The label arrays are first sized for every candidate and cut to the kept count after
        ' filtering.
        axis.Ref.NumRefs = dataBounds.NumTicks
        ReDim axis.Ref.RefLab(axis.Ref.NumRefs)
        ReDim axis.Ref.RefValue(axis.Ref.NumRefs)

        Dim Count As Integer
        Count = 0

        Select Case axis.Scale
            Case 1

                ' labelFormat is ByVal, so the pattern built here is local to this call.
                labelFormat = PlotMath.BuildDigitPattern(axis.Ref.Decimals, 20, True)

                For i = 1 To dataBounds.NumTicks
                    ' Both limits are inclusive, so ticks that land exactly on Minimum or Maximum
                    ' keep a label.
                    If axis.Ref.Minimum <= dataBounds.X(i) And dataBounds.X(i) <= axis.Ref.Maximum Then
                        Count = Count + 1
                        axis.Ref.RefValue(Count) = dataBounds.X(i)
                        axis.Ref.RefLab(Count) = Format(axis.Ref.RefValue(Count), labelFormat)
                    End If
                Next i
                axis.Ref.MajorCount = Count
                axis.Ref.NumRefs = Count
                ReDim Preserve axis.Ref.RefLab(axis.Ref.NumRefs)
                ReDim Preserve axis.Ref.RefValue(axis.Ref.NumRefs)

            ' Other scales keep NumRefs at the candidate count, with freshly sized, empty label
            ' arrays.
            Case Else

        End Select

    End Sub

    ''' <summary>
    ''' Spreads MajorCount ticks evenly from Bottom to Top, with at least two. Only ticks inside
    ''' Minimum..Maximum, or within a billionth of a step of them, are kept.
    ''' </summary>
    Public Sub SetupRefPointAxis(ByRef axis As AxisParmsType, ByVal labelFormat As String)
        Dim Top, Bottom, Ep As Double
        Dim Xnum As Double
        Dim i, j As Integer
        Dim dataBounds As MetaRefNumbersType

        j = 0

        ' ensure that maximum > minimum; switch if needed
        If (axis.Ref.MinRefPt <> AppGlobals.MinDoubleLimit _
                    And axis.Ref.MaxRefPt <> AppGlobals.MinDoubleLimit) Then
            ' Equal reference points widen to a span of 1 around them: 3 and 3 become 2.5 and 3.5.
            ' This widening and the swap below both write back into the axis.
            If (axis.Ref.MaxRefPt = axis.Ref.MinRefPt) Then
                axis.Ref.MaxRefPt = axis.Ref.MinRefPt + 0.5
                axis.Ref.MinRefPt = axis.Ref.MaxRefPt - 1
            Else
                If (axis.Ref.MinRefPt > axis.Ref.MaxRefPt) Then
                    Dim Hold As Double
                    Hold = axis.Ref.MaxRefPt
                    axis.Ref.MaxRefPt = axis.Ref.MinRefPt
                    axis.Ref.MinRefPt = Hold
                End If
            End If
        End If

        ' An unset reference point falls back to the axis Minimum or Maximum.
        If axis.Ref.MinRefPt = AppGlobals.MinDoubleLimit Then Bottom = axis.Ref.Minimum Else Bottom = axis.Ref.MinRefPt

        If axis.Ref.MaxRefPt = AppGlobals.MinDoubleLimit Then Top = axis.Ref.Maximum Else Top = axis.Ref.MaxRefPt

        ' In a one-line If, both statements after Then run only when the ends match, so Bottom 4
        ' becomes the range 3.5 to 4.5.
        If Top = Bottom Then Top = Bottom + 0.5 : Bottom = Top - 1

        If axis.Ref.MajorCount < 2 Then
            axis.Ref.MajorCount = 2
        End If
        axis.Ref.NumRefs = axis.Ref.MajorCount

        ReDim axis.Ref.RefLab(axis.Ref.NumRefs)
        ReDim axis.Ref.RefValue(axis.Ref.NumRefs)

        Select Case axis.Scale
            Case 1
                dataBounds.DecimalsIn = axis.Ref.DecimalsIn
                ' X is sized for every requested tick; ticks dropped by the range test leave its
                ' tail unused.
                ReDim dataBounds.X(axis.Ref.MajorCount)

                ' set values for labels
                i = 0
                ' Ep keeps an inner tick a rounding error past Minimum or Maximum (-1 + 0.8 * 3 / 4 =
                ' -0.39999999999999991 on an axis ending at -0.4) from being dropped.
                Ep = Math.Abs(Top - Bottom) / (axis.Ref.MajorCount - 1) * 0.000000001

                For j = 1 To axis.Ref.MajorCount
                    If j = 1 Then
                        Xnum = Bottom
                    Else
                        If j = axis.Ref.MajorCount Then
                            Xnum = Top
                        Else
                            ' Inner ticks are interpolated, while both ends are set exactly:
                            ' Bottom 0, Top 10 and 5 ticks give 0, 2.5, 5, 7.5 and 10.
                            Xnum = Bottom + (Top - Bottom) * (j - 1) / (axis.Ref.MajorCount - 1)
                        End If
                    End If

                    If axis.Ref.Minimum - Ep <= Xnum And Xnum <= axis.Ref.Maximum + Ep Then
                        i = i + 1
                        dataBounds.X(i) = Xnum
                    End If
                Next
                'Set N
                axis.Ref.MajorCount = i
                ' MajorCount, NumRefs and NumTicks all become the kept count, while RefLab and
                ' RefValue keep the larger size allocated earlier.
                axis.Ref.NumRefs = i
                dataBounds.NumTicks = i
                If axis.Ref.DecimalsIn = 0 Then
                    ' Decimals come from the kept ticks only; with none kept, ComputeDecimals
                    ' returns 0.
                    axis.Ref.Decimals = ComputeDecimals(axis.Ref.MajorType, dataBounds.NumTicks, dataBounds.X)
                Else
                    axis.Ref.Decimals = axis.Ref.DecimalsIn - 1
                End If

                labelFormat = PlotMath.BuildDigitPattern(axis.Ref.Decimals, 20, True)

                For j = 1 To axis.Ref.MajorCount
                    axis.Ref.RefValue(j) = dataBounds.X(j)
                    axis.Ref.RefLab(j) = Format(dataBounds.X(j), labelFormat)
                Next

            ' Other scales only get MajorCount empty label slots.
            Case Else

        End Select

    End Sub

    ''' <summary>
    ''' Places major ticks every MajorUnit from Bottom and keeps those inside Minimum to Maximum.
    ''' The unit comes from MajorUnitIn, with its sign dropped and 0 read as 1. MajorUnitType then
    ''' limits it: type 0 allows at most 500 steps over the span, and type 1 shifts it by powers of
    ''' ten. Example: Minimum 0, Maximum 1, unit 0.25 and no reference points give ticks 0, 0.25,
    ''' 0.5, 0.75 and 1.
    ''' </summary>
    Public Sub SetupStepAxis(ByRef axis As AxisParmsType, ByVal labelFormat As String)
        Dim Top, Bottom, W, Position, Scale, Units, Ep As Double
        Dim Count As Integer
        Dim k As Integer = 0

        Dim dataBounds As MetaRefNumbersType

        ' ensure that maximum > minimum; switch if needed
        If axis.Ref.MinRefPt <> AppGlobals.MinDoubleLimit And axis.Ref.MaxRefPt <> AppGlobals.MinDoubleLimit Then
            If axis.Ref.MaxRefPt = axis.Ref.MinRefPt Then
                axis.Ref.MaxRefPt = axis.Ref.MinRefPt + 0.5
                axis.Ref.MinRefPt = axis.Ref.MaxRefPt - 1
            ElseIf axis.Ref.MinRefPt > axis.Ref.MaxRefPt Then
                Dim Hold As Double
                Hold = axis.Ref.MaxRefPt
                axis.Ref.MaxRefPt = axis.Ref.MinRefPt
                axis.Ref.MinRefPt = Hold
            End If
        End If

        If axis.Ref.MinRefPt = AppGlobals.MinDoubleLimit Then Bottom = axis.Ref.Minimum Else Bottom = axis.Ref.MinRefPt
        If axis.Ref.MaxRefPt = AppGlobals.MinDoubleLimit Then Top = axis.Ref.Maximum Else Top = axis.Ref.MaxRefPt

        If Top = Bottom Then Top = Bottom + 0.5 : Bottom = Top - 1

        ' Step counts use the axis span Maximum - Minimum, not Top - Bottom, so reference points
        ' change where ticks start but not how many units fit.
        Scale = axis.Ref.Maximum - axis.Ref.Minimum
        axis.Ref.MajorUnit = axis.Ref.MajorUnitIn
        If axis.Ref.MajorUnit < 0 Then axis.Ref.MajorUnit = -axis.Ref.MajorUnit
        If axis.Ref.MajorUnit = 0 Then axis.Ref.MajorUnit = 1
        ' The step counts are rounded, so that 0.1 to 0.3 by 0.1 (1.9999999999999998) counts 2
        ' steps, as 1 to 3 by 1 does.
        Units = Math.Round(Scale / axis.Ref.MajorUnit, 9)
        Select Case axis.Ref.MajorUnitType
            Case 0
                ' Type 0 caps the count at 500 by stretching the unit: a span of 1000 with unit 1
                ' becomes unit 2.
                If Units > 500 Then
                    Units = 500
                    axis.Ref.MajorUnit = Scale / Units
                End If
            Case 1
                Dim Hi, Lo As Double
                Hi = 20.0
                Lo = 2.0
                ' A shifted unit stops at 2 to 20 steps, the counts a typed unit is kept for.
                ' Example: span 1 with unit 5 is 0.2 steps, and 0.5 gives 2, as typed 0.5 does.
                If Units < Lo Then
                    Dim FoundLow As Boolean
                    FoundLow = False
                    For k = 2 To 100
                        axis.Ref.MajorUnit = axis.Ref.MajorUnit / 10
                        Units = Math.Round(Scale / axis.Ref.MajorUnit, 9)
                        If Units >= Lo Then
                            FoundLow = True
                            Exit For
                        End If
                    Next k
                    ' After 99 divisions without reaching two steps, the unit becomes a third of
                    ' the span.
                    If FoundLow = False Then
                        axis.Ref.MajorUnit = Scale / 3
                    End If
                ElseIf Units > Hi Then
                    ' Too many steps multiply the unit by ten until at most 20 remain: a span of
                    ' 1000 with unit 1 stops at unit 100 and 10 steps.
                    Dim FoundHigh As Boolean
                    FoundHigh = False
                    For k = 2 To 100
                        axis.Ref.MajorUnit = axis.Ref.MajorUnit * 10
                        Units = Math.Round(Scale / axis.Ref.MajorUnit, 9)
                        If Units <= Hi Then
                            FoundHigh = True
                            Exit For
                        End If
                    Next k
                    If FoundHigh = False Then
                        axis.Ref.MajorUnit = Scale / 3
                    End If
                End If
        End Select
        ' This first count walks from Bottom toward Top for at most 99 steps. Bottom 0, Top 1 and
        ' unit 0.3 pass Top at 1.2 when k is 5, which settles on 4 ticks. The count sizes NumRefs
        ' and the label arrays, and the linear case below replaces it.
        axis.Ref.MajorCount = 0
        Position = Bottom
        For k = 2 To 100
            Position = Position + axis.Ref.MajorUnit
            axis.Ref.MajorCount = k
            If Position > Top Then
                axis.Ref.MajorCount = axis.Ref.MajorCount - 1
                Exit For
            ElseIf Position = Top Then
                Exit For
            End If
        Next

        'Set N
        axis.Ref.NumRefs = axis.Ref.MajorCount

        ReDim axis.Ref.RefLab(axis.Ref.MajorCount)
        ReDim axis.Ref.RefValue(axis.Ref.MajorCount)

        Select Case axis.Scale
            Case 1
                dataBounds.DecimalsIn = axis.Ref.DecimalsIn

                ' The linear case ignores the first count and walks up to 2000 positions, stopping
                ' once a position passes Maximum.
                axis.Ref.MajorCount = 2000
                ReDim dataBounds.X(axis.Ref.MajorCount)

                ' set values for labels
                Count = 0
                ' Ep keeps the rounding of the steps (3 * 0.1 = 0.30000000000000004) from
                ' dropping a tick on Minimum or Maximum.
                Ep = axis.Ref.MajorUnit * 0.000000001

                For k = 1 To axis.Ref.MajorCount
                    If k = 1 Then
                        W = Bottom
                    Else
                        ' Each position is Bottom plus a multiple of the unit rather than a
                        ' running sum, so rounding does not build up over many steps.
                        W = Bottom + (k - 1) * axis.Ref.MajorUnit
                    End If
                    If axis.Ref.Minimum - Ep <= W And W <= axis.Ref.Maximum + Ep Then
                        Count = Count + 1
                        dataBounds.X(Count) = W
                    ElseIf W > axis.Ref.Maximum Then
                        Exit For
                    End If
                Next
                'Set N
                axis.Ref.MajorCount = Count
                axis.Ref.NumRefs = Count
                dataBounds.NumTicks = Count

                If axis.Ref.DecimalsIn = 0 Then
                    axis.Ref.Decimals = ComputeDecimals(axis.Ref.MajorType, dataBounds.NumTicks, dataBounds.X)
                Else
                    axis.Ref.Decimals = axis.Ref.DecimalsIn - 1
                End If

                labelFormat = PlotMath.BuildDigitPattern(axis.Ref.Decimals, 20, True)

                'Set N
                ReDim axis.Ref.RefLab(axis.Ref.MajorCount)
                ReDim axis.Ref.RefValue(axis.Ref.MajorCount)

                For k = 1 To axis.Ref.MajorCount
                    axis.Ref.RefValue(k) = dataBounds.X(k)
                    axis.Ref.RefLab(k) = Format(dataBounds.X(k), labelFormat)
                Next
            ' Other scales keep the first count, with empty label arrays.
            Case Else

        End Select

    End Sub

    ''' <summary>
    ''' Places log minor ticks between each pair of neighbouring majors. RefValue holds exponents,
    ''' so each pair becomes plain values through Base ^ exponent. That gap is split into MinorCount
    ''' + 1 equal linear steps, and each step point is turned back into an exponent through
    ''' SpecialFunctions.SafeLogBase. With fewer than two majors, MinorValue and NumMinorValues keep
    ''' their earlier contents.
    ''' </summary>
    Public Sub ComputeLogMinorTicks(ByRef axis As AxisParmsType)
        'Minor ticks on a logarithmic axis
        axis.Ref.MinorCount = axis.LogBaseId

        'Find the minor ticks for each decade present on the axis

        If axis.Ref.MajorCount >= 2 Then
            Dim Base, RecentMajor, CurrentMajor, Increment As Double
            ' The base is LogBaseId + 2, the same rule LayoutAxisLabels uses. MinorCount was set
            ' to LogBaseId just above, so base 10 gets 8 minors per decade: majors 0 and 1 mean 1
            ' and 10, the steps are 1, and the minors are log10 of 2 through 9.
            Base = axis.LogBaseId + 2
            RecentMajor = Base ^ axis.Ref.RefValue(1)
            CurrentMajor = Base ^ axis.Ref.RefValue(1)
            Dim i As Integer
            Dim ArrSize As Integer = 100

            ReDim axis.Ref.MinorValue(ArrSize)
            axis.Ref.NumMinorValues = 0

            Dim SmallestDecade As Double = 1.7E+308

            For i = 2 To axis.Ref.MajorCount
                RecentMajor = CurrentMajor
                CurrentMajor = Base ^ axis.Ref.RefValue(i)
                ' Spacing is even in plain values, so once mapped back to exponents the minors
                ' crowd toward the upper major.
                Increment = (CurrentMajor - RecentMajor) / (axis.Ref.MinorCount + 1)

                If Increment < SmallestDecade AndAlso Increment > 0 Then
                    SmallestDecade = Increment
                End If

                Dim j As Integer
                For j = 1 To axis.Ref.MinorCount
                    axis.Ref.NumMinorValues = axis.Ref.NumMinorValues + 1
                    ' MinorValue grows 100 slots at a time and is trimmed to NumMinorValues after
                    ' the loop; index 0 stays unused.
                    If axis.Ref.NumMinorValues > ArrSize Then
                        ArrSize = ArrSize + 100
                        ReDim Preserve axis.Ref.MinorValue(ArrSize)
                    End If
                    axis.Ref.MinorValue(CInt(axis.Ref.NumMinorValues)) = SpecialFunctions.SafeLogBase(RecentMajor + j * Increment, Base)
                Next

            Next

            ReDim Preserve axis.Ref.MinorValue(CInt(axis.Ref.NumMinorValues))

        End If

    End Sub

    ''' <summary>
    ''' Fills MinorValue with MinorCount evenly spaced points in each gap between neighbouring
    ''' majors: majors 0 and 10 with MinorCount 4 give 2, 4, 6 and 8. When ExtendMinorTicks is set,
    ''' more points are added at the smallest positive step beyond the outer majors, up to the axis
    ''' limits. Those extra values are appended after the inner ones, upward values first, so
    ''' MinorValue is not sorted once values are added below.
    ''' </summary>
    Public Sub ComputeMinorTicks(ByRef axis As AxisParmsType)
        ' minor ticks evenly spaced between the major ticks
        Dim StartVal, Start2, Increment As Double
        Dim LowestVal, HighestVal As Double

        If axis.Ref.MajorCount >= 2 Then

            StartVal = axis.Ref.RefValue(1)
            Start2 = axis.Ref.RefValue(1)
            Dim ArrSize As Integer = 100

            ReDim axis.Ref.MinorValue(ArrSize)
            axis.Ref.NumMinorValues = 0

            Dim SmallestIncrement As Double = 1.7E+308

            Dim i, j, k As Integer
            For i = 2 To axis.Ref.MajorCount

                StartVal = Start2
                Start2 = axis.Ref.RefValue(i)
                ' Each major gap has MinorCount + 1 steps. A MinorCount of 0 adds nothing and
                ' leaves NumMinorValues at 0.
                Increment = (Start2 - StartVal) / (axis.Ref.MinorCount + 1)

                ' Only positive increments count, so equal or descending majors never set the
                ' extension step.
                If Increment < SmallestIncrement AndAlso Increment > 0 Then
                    SmallestIncrement = Increment
                End If

                For j = 1 To axis.Ref.MinorCount
                    axis.Ref.NumMinorValues = axis.Ref.NumMinorValues + 1
                    If axis.Ref.NumMinorValues > ArrSize Then
                        ArrSize = ArrSize + 100
                        ReDim Preserve axis.Ref.MinorValue(ArrSize)
                    End If
                    axis.Ref.MinorValue(CInt(axis.Ref.NumMinorValues)) = StartVal + j * Increment
                Next

            Next

            ' Extension starts from the outermost value found so far, whether a major or a minor.
            If axis.Ref.ExtendMinorTicks <> 0 And axis.Ref.NumMinorValues > 0 Then
                LowestVal = axis.Ref.RefValue(1)
                HighestVal = axis.Ref.RefValue(axis.Ref.MajorCount)

                For j = 1 To CInt(axis.Ref.NumMinorValues)
                    If axis.Ref.MinorValue(j) < LowestVal Then
                        LowestVal = axis.Ref.MinorValue(j)
                    End If
                    If axis.Ref.MinorValue(j) > HighestVal Then
                        HighestVal = axis.Ref.MinorValue(j)
                    End If
                Next j

                ' If the sentinel is still set, no positive step was seen, and nothing is
                ' extended.
                If SmallestIncrement <> 1.7E+308 Then
                    For k = 2 To 1000
                        HighestVal = HighestVal + SmallestIncrement
                        ' The billionth of a step keeps a sum that comes out a rounding error below
                        ' Maximum (0.6 and two steps of 0.1: 0.7999999999999999) from adding a tick on it.
                        If HighestVal < axis.Ref.Maximum - SmallestIncrement * 0.000000001 Then
                            axis.Ref.NumMinorValues = axis.Ref.NumMinorValues + 1
                            If axis.Ref.NumMinorValues > ArrSize Then
                                ArrSize = ArrSize + 100
                                ReDim Preserve axis.Ref.MinorValue(ArrSize)
                            End If
                            axis.Ref.MinorValue(CInt(axis.Ref.NumMinorValues)) = HighestVal
                        Else
                            Exit For
                        End If
                    Next k

                    For k = 2 To 1000
                        LowestVal = LowestVal - SmallestIncrement
                        ' Mirror of the upward loop. Majors 2, 4 and 6 with one minor per gap on
                        ' an axis from 0 to 8 add 7 above and 1 below. They do not add 8 or 0,
                        ' since values at the limits are excluded. Each direction adds at most 999
                        ' values.
                        If LowestVal > axis.Ref.Minimum + SmallestIncrement * 0.000000001 Then
                            axis.Ref.NumMinorValues = axis.Ref.NumMinorValues + 1
                            If axis.Ref.NumMinorValues > ArrSize Then
                                ArrSize = ArrSize + 100
                                ReDim Preserve axis.Ref.MinorValue(ArrSize)
                            End If
                            axis.Ref.MinorValue(CInt(axis.Ref.NumMinorValues)) = LowestVal
                        Else
                            Exit For
                        End If
                    Next k

                End If
            End If

            ' Trimmed to the kept count, leaving index 0 unused.
            ReDim Preserve axis.Ref.MinorValue(CInt(axis.Ref.NumMinorValues))

        End If

    End Sub

    ''' <summary>
    ''' Copies the listed minor values XMinor(1) to XMinor(NMinor) that lie inside the fixed plot
    ''' limits. An unset limit does not filter, and both limits are inclusive. MinorCount and
    ''' NumMinorValues end as the kept count.
    ''' </summary>
    Public Sub ComputeMinorTicksFromList(ByRef axis As AxisParmsType)

        ' minor ticks taken from the list of minor values inside the plot limits
        axis.Ref.MinorCount = axis.Ref.NMinor
        ' Sized for every listed value before filtering, then trimmed at the end.
        ReDim axis.Ref.MinorValue(axis.Ref.MinorCount)

        Dim i, Count As Integer
        Dim Inc As Boolean
        Count = 0
        If axis.Ref.MinorCount > 0 Then

            For i = 1 To axis.Ref.MinorCount
                Inc = True
                If axis.Ref.MinPlot <> AppGlobals.MinDoubleLimit Then
                    If axis.Ref.XMinor(i) < axis.Ref.MinPlot Then
                        Inc = False
                    End If
                End If
                If axis.Ref.MaxPlot <> AppGlobals.MinDoubleLimit Then
                    If axis.Ref.XMinor(i) > axis.Ref.MaxPlot Then
                        Inc = False
                    End If
                End If
                If Inc Then
                    Count = Count + 1
                    axis.Ref.MinorValue(Count) = axis.Ref.XMinor(i)
                End If
            Next i
            'Set N

            If Count > 0 Then
                axis.Ref.MinorCount = Count
                axis.Ref.NumMinorValues = Count
            Else
                axis.Ref.MinorCount = 0
                axis.Ref.NumMinorValues = 0
            End If
        Else
            axis.Ref.NumMinorValues = 0
        End If

        ' With NMinor at 0 or nothing kept, MinorValue ends with only the unused slot 0.
        ReDim Preserve axis.Ref.MinorValue(CInt(axis.Ref.NumMinorValues))

    End Sub

    ''' <summary>
    ''' Uses the listed major values XMajor(1) to XMajor(NMajor) as ticks. Unfixed ends start at
    ''' DataMinNice and DataMaxNice, and only values inside the fixed limits are kept. With none
    ''' kept, the axis gets two ticks at Minimum and Maximum. Afterwards an unfixed end moves out to
    ''' the first or last tick if that tick lies beyond the data, so the list is read as ascending.
    ''' </summary>
    Public Sub SetupDataAxis(ByRef axis As AxisParmsType, ByVal labelFormat As String)
        Dim i, Count As Integer
        Dim Inc As Boolean
        Dim X As Double

        Count = 0

        If axis.Ref.MinPlot = AppGlobals.MinDoubleLimit Then
            If axis.Ref.MaxPlot = AppGlobals.MinDoubleLimit Then
                axis.Ref.Minimum = axis.Ref.DataMinNice
                axis.Ref.Maximum = axis.Ref.DataMaxNice
            Else
                axis.Ref.Minimum = axis.Ref.DataMinNice
                axis.Ref.Maximum = axis.Ref.MaxPlot
            End If
        Else
            If axis.Ref.MaxPlot = AppGlobals.MinDoubleLimit Then
                axis.Ref.Minimum = axis.Ref.MinPlot
                axis.Ref.Maximum = axis.Ref.DataMaxNice
            Else
                axis.Ref.Minimum = axis.Ref.MinPlot
                axis.Ref.Maximum = axis.Ref.MaxPlot
            End If
        End If

        axis.Ref.MajorCount = axis.Ref.NMajor

        'Set N
        axis.Ref.NumRefs = axis.Ref.NMajor

        ReDim axis.Ref.RefValue(axis.Ref.MajorCount)
        ReDim axis.Ref.RefLab(axis.Ref.MajorCount)

        i = 0
        ' With no listed majors the sub returns here, leaving empty label arrays and Decimals as
        ' it was.
        If axis.Ref.MajorCount <= 0 Then Exit Sub

        For Count = 1 To axis.Ref.MajorCount
            X = axis.Ref.XMajor(Count)
            Inc = True
            ' Each fixed limit filters inclusively; an unset limit lets every value through.
            If axis.Ref.MinPlot <> AppGlobals.MinDoubleLimit Then
                If X < axis.Ref.MinPlot Then Inc = False
            End If
            If axis.Ref.MaxPlot <> AppGlobals.MinDoubleLimit Then
                If X > axis.Ref.MaxPlot Then Inc = False
            End If
            If Inc Then
                i = i + 1
                axis.Ref.RefValue(i) = X
            End If
        Next

        ' i holds the kept count. The Else branch replaces the arrays with two ticks spanning the
        ' axis.
        If i > 0 Then
            axis.Ref.MajorCount = i
        Else
            'Set N
            axis.Ref.MajorCount = 2
            axis.Ref.NumRefs = 2
            ReDim axis.Ref.RefValue(axis.Ref.MajorCount)
            ReDim axis.Ref.RefLab(axis.Ref.MajorCount)
            axis.Ref.RefValue(1) = axis.Ref.Minimum
            axis.Ref.RefValue(2) = axis.Ref.Maximum
        End If

        If axis.Ref.DecimalsIn = 0 Then
            ' ComputeDecimals reads RefValue(1) to RefValue(MajorCount), the kept ticks, in list
            ' order.
            axis.Ref.Decimals = ComputeDecimals(axis.Ref.MajorType, axis.Ref.MajorCount, axis.Ref.RefValue)
        Else
            axis.Ref.Decimals = axis.Ref.DecimalsIn - 1
        End If

        labelFormat = PlotMath.BuildDigitPattern(axis.Ref.Decimals, 20, True)

        'Set N
        axis.Ref.NumRefs = axis.Ref.MajorCount
        For Count = 1 To axis.Ref.MajorCount
            axis.Ref.RefLab(Count) = Format(axis.Ref.RefValue(Count), labelFormat)
        Next

        ' Example: DataMinNice 5 and a first tick of 4 lower Minimum to 4, so the lowest tick
        ' stays on the axis.
        If axis.Ref.MinPlot = AppGlobals.MinDoubleLimit Then
            If axis.Ref.RefValue(1) < axis.Ref.DataMinNice Then
                axis.Ref.Minimum = axis.Ref.RefValue(1)
            End If
        End If
        If axis.Ref.MaxPlot = AppGlobals.MinDoubleLimit Then
            If axis.Ref.RefValue(axis.Ref.MajorCount) > axis.Ref.DataMaxNice Then
                axis.Ref.Maximum = axis.Ref.RefValue(axis.Ref.MajorCount)
            End If
        End If

    End Sub

    Public Sub ClearLayoutValues(ByRef value1 As Integer, _
                                 ByRef value2 As Integer, _
                                 ByRef value3 As Integer, _
                                 ByRef value4 As Integer, _
                                 ByRef value5 As Integer, _
                                 ByRef value6 As Integer)
    End Sub

    Public Sub DrawPlot(ByRef gr As Graphics, ByRef plot As ScatterPlotType)
    End Sub

    Public Sub DrawPlot(ByRef value As Integer, ByRef plot As ScatterPlotType)
    End Sub

    Public Sub ConfigureLabels(ByRef index As Integer, _
                               ByRef text As String, _
                               ByRef value1 As Integer, _
                               ByRef value2 As Integer, _
                               ByRef value3 As Integer, _
                               ByRef value4 As Integer, _
                               ByRef value5 As Integer, _
                               ByRef value6 As Integer, _
                               ByRef value7 As Integer)
    End Sub

    Public Sub UpdateStateObject(ByRef index As Integer, _
                                 ByRef state As Object, _
                                 ByRef value As Integer)
    End Sub

    Public Sub ResetState()
    End Sub

    Public Sub ResetCounter(ByRef counter As Integer)
        ' --------------------------------------------------
        ' not used: leave here
        ' --------------------------------------------------
    End Sub

    Public Sub ResetPlotOptions(ByRef value As Integer, ByRef plot As ScatterPlotType)
    End Sub

    Public Sub DrawAxes(ByRef gr As Graphics, _
                        ByRef axis As AxisParmsType, _
                        ByRef symbols As SymbolGroupsStructure, _
                        ByRef meta As MetaType)
    End Sub

    Public Sub DrawAxes(ByRef value As Integer, ByRef axis As AxisParmsType, ByRef mode As Integer)

        ' ----------------------------------------------------------
        ' this sub is not used but is called in several places
        ' so do not delete!
        ' ----------------------------------------------------------

    End Sub

    Public Sub ResetSeriesState(ByRef value1 As Integer, _
                                ByRef value2 As Integer, _
                                ByRef value3 As Integer, _
                                ByRef value4 As Integer, _
                                ByRef value5 As Integer, _
                                ByRef value6 As Integer, _
                                ByRef value7 As Integer)
    End Sub

    Public Sub SetDefaultFormat(ByRef axisNumber As Integer, ByRef formatBefore As String)

        ' ---------------------------------------
        ' clears the format string unless axisNumber is 1
        ' ---------------------------------------

        Dim LocalnumBefore As Integer

        LocalnumBefore = axisNumber
        Select Case LocalnumBefore

            Case 1
            Case Else
                formatBefore = ""
        End Select

    End Sub

    Public Sub SetDefaultFormat(ByRef axisNumber As Integer, ByRef formatBefore As String, ByRef formatAfter As String)

        ' ---------------------------------------
        ' clears the format strings for digits before and after the
        '   decimal point given the axis number
        ' ---------------------------------------

        Select Case axisNumber

            Case 1 ' left axis
                formatBefore = ""
            Case 2 ' right axis
                formatAfter = ""
            Case 3 ' bottom axis
            ' Case Else covers every number above 3 as well as 0 and below, not just the top axis.
            Case Else ' top axis
                formatAfter = ""
                formatBefore = ""
        End Select
    End Sub

    ''' <summary>
    ''' Encodes each side's flag as a box bit plus 2 for labels. boxState sets first and second to 0
    ''' or 1, and refState then adds 2 to either or both: boxState 1 and refState 3 give first 3 and
    ''' second 2. A boxState outside 0 to 3 leaves first and second as passed in, and the additions
    ''' apply to those values.
    ''' </summary>
    Public Sub SetLabelOffsets( _
          ByVal boxState As Integer, _
          ByRef refState As Integer, _
          ByRef first As Integer, _
          ByRef second As Integer)

        ' --------------------------------------------------
        ' sets whether or not to show the axis numbers or
        ' tickmarks on the axis depending upon
        '  boxState = which sides of the axis box are drawn
        '  refState = whether or not to redraw the reference labels
        '   on the axis for the specified axis
        ' --------------------------------------------------

        ' reset reference values for those axes that have the original box

        Select Case boxState

            Case 0
                first = 0
                second = 0

            Case 1
                first = 1
                second = 0

            Case 2
                first = 0
                second = 1

            Case 3
                first = 1
                second = 1

        End Select

        ' reset axes for those axes that have the box but need the labels
        Select Case refState

            Case 1
                first = first + 2
            Case 2
                second = second + 2

            Case 3
                first = first + 2
                second = second + 2

            Case Else
        End Select

    End Sub

    Public Sub ApplyFontSize(ByRef font As FontType, ByRef size As Integer)
    End Sub

    ''' <summary>
    ''' Returns the parsed number for numeric text, and AppGlobals.LargeConstant when the
    ''' upper-cased, trimmed text equals resource string 321850. Anything else, including empty
    ''' text, returns AppGlobals.MinDoubleLimit. SetupLinearAxis treats both sentinels as no line.
    ''' </summary>
    Public Function ParseNumberOrInfinity( _
        ByVal text As String) As Double
        ' Converts strings holding numbers to real numbers
        '   For 'FixedMin' & 'FixedMax'
        If IsNumeric((text)) Then
            ParseNumberOrInfinity = PlotHelpers.ParseDoubleOrSentinel(text)
        ElseIf Trim(UCase(text)) = StringTable5.GetResourceId(321850) Then
            ParseNumberOrInfinity = AppGlobals.LargeConstant
        Else
            ParseNumberOrInfinity = AppGlobals.MinDoubleLimit
        End If
    End Function

    ''' <summary>
    ''' Must run before LayoutAxisLabels. It resets MajorCount and MinorCount from their typed
    ''' values and parses the limit, line and reference-point strings that the Setup routines
    ''' compare against MinDoubleLimit.
    ''' </summary>
    Public Sub LoadAxisSettings( _
                                ByVal whichAxis As Integer, _
                                ByRef axis As AxisParmsType)

        ' ---------------------------------------------------------------
        ' purpose: Sets up the axis settings from the user adjustable
        '   values so that the axis reference numbers can be computed
        ' ---------------------------------------------------------------

        axis.WhichAxis = whichAxis
        ' set defaults for major and minor counts
        axis.Ref.MajorCount = axis.Ref.MajorCountIn
        axis.Ref.MinorCount = axis.Ref.MinorCountIn

        ' set reference type from the scale
        Select Case axis.Scale
            ' Scale 0 gives Ref.Type 1, which the LayoutAxisLabels overload taking AXSubsType
            ' handles. Every other scale gives Type 0, which the Graphics overload needs before it
            ' rebuilds ticks.
            Case 0
                axis.Ref.Type = 1
            Case Else
                axis.Ref.Type = 0
        End Select

        ' Set FixedMin & FixedMax (Minimum & Maximum plotting values)
        '  and the Max/Min line values
        axis.Ref.MaxPlot = PlotHelpers.ParseDoubleOrSentinel(axis.Ref.MaxHold)
        ' Fixed limits go through PlotHelpers.ParseDoubleOrSentinel, while line values go through
        ' ParseNumberOrInfinity, which also accepts the keyword that maps to LargeConstant.
        axis.Ref.MaxLine = ParseNumberOrInfinity(axis.Ref.MaxLineStr)
        axis.Ref.MinPlot = PlotHelpers.ParseDoubleOrSentinel(axis.Ref.MinHold)
        axis.Ref.MinLine = ParseNumberOrInfinity(axis.Ref.MinLineStr)

        ' set up reference point
        Select Case axis.Ref.MajorType
            Case 1, 2
                axis.Ref.MaxRefPt = PlotHelpers.ParseDoubleOrSentinel(axis.Ref.MaxRefPtStr)
                axis.Ref.MinRefPt = PlotHelpers.ParseDoubleOrSentinel(axis.Ref.MinRefPtStr)
            ' Major types other than 1 and 2 mark both reference points unset, so
            ' SetupRefPointAxis and SetupStepAxis fall back to Minimum and Maximum.
            Case Else
                ' set reference values to false values
                axis.Ref.MaxRefPt = AppGlobals.MinDoubleLimit
                axis.Ref.MinRefPt = AppGlobals.MinDoubleLimit
        End Select

    End Sub

    ''' <summary>
    ''' Builds major ticks, labels and minor ticks for one axis and measures its widest and tallest
    ''' label with gr. Linear axes (Scale 1) dispatch on Ref.MajorType to the four Setup routines,
    ''' and log axes (Scale 2) place their majors at whole exponents here. When Ref.Type is not 0, a
    ''' linear axis only has its minor ticks redone. A log axis in that case has its existing labels
    ''' measured and its minors redone.
    ''' </summary>
    Public Sub LayoutAxisLabels( _
                                ByRef axis As AxisParmsType, _
                                ByVal labelFormat As String, _
                                ByRef gr As Graphics)

        ' --------------------------------------------------------
        ' purpose: Sets up automatic axis reference numbers and labels
        '   and measures the label widths and heights.
        ' --------------------------------------------------------
        Dim Xlabel, Ylabel As Single
        Dim i As Integer
        Dim LabelText As String
        Dim Xi As Integer
        Dim TotalLog As Single
        Dim b As Double
        Dim FontSize As Single
        Dim BaseValue As Double

        Select Case axis.Scale
            Case 1 ' linear

                If axis.Ref.Type = 0 Then ' reference numbers will show up on the axis box
                    labelFormat = PlotMath.BuildNumberFormat(axis.Ref.Maximum - axis.Ref.Minimum, axis.Ref.DecimalsIn, -1)

                    ' A MajorType outside 0 to 3 runs no Setup routine and leaves the earlier
                    ' ticks in place.
                    Select Case axis.Ref.MajorType

                        Case 0 ' differences
                            SetupLinearAxis(axis, labelFormat)
                        Case 1 ' reference points
                            SetupRefPointAxis(axis, labelFormat)
                        Case 2 ' major unit
                            SetupStepAxis(axis, labelFormat)
                        Case 3 ' data values
                            SetupDataAxis(axis, labelFormat)
                    End Select

                    Select Case axis.Ref.MinorType

                        Case 0 ' not set
                            ' With MinorType 0, the minor count follows the major count: 2 majors
                            ' get 9 minors per gap, 3 get 5, 4 to 7 get 4, 8 get 2, and more get
                            ' 1.
                            Select Case axis.Ref.MajorCount
                                Case 2
                                    axis.Ref.MinorCount = 9
                                Case 3
                                    axis.Ref.MinorCount = 5
                                Case 4
                                    axis.Ref.MinorCount = 4
                                Case 5
                                    axis.Ref.MinorCount = 4
                                Case 6
                                    axis.Ref.MinorCount = 4
                                Case 7
                                    axis.Ref.MinorCount = 4
                                Case 8
                                    axis.Ref.MinorCount = 2
                                Case Else
                                    axis.Ref.MinorCount = 1
                            End Select
                    End Select

                    ' initialize label heights and widths on axis
                    axis.Ref.LabHeight = 0
                    axis.Ref.LabWidth = 0

                    ' compute label heights and widths on axis
                    For i = 1 To axis.Ref.MajorCount
                        ' Each label is put into Ref.Label.Text in turn and measured, keeping the
                        ' largest width and height; Label.Text ends up holding the last label.
                        axis.Ref.Label.Text = axis.Ref.RefLab(i)

                        PlotLayoutHelpers.MeasureTextLine(axis.Ref.Label, Xlabel, Ylabel, gr)
                        If axis.Ref.LabWidth < Xlabel Then axis.Ref.LabWidth = Xlabel
                        If axis.Ref.LabHeight < Ylabel Then axis.Ref.LabHeight = Ylabel
                    Next
                End If

                ' Set minor ticks on arithmetic axes for all cases
                Select Case axis.Ref.MinorType

                    ' MinorType 2 computes no minor ticks here, so MinorValue keeps whatever it
                    ' held.
                    Case 0, 1 ' not set or differences
                        ComputeMinorTicks(axis)
                    Case 3 ' count
                        ComputeMinorTicksFromList(axis)
                    Case 2 ' round
                End Select

            Case 2 ' log

                TotalLog = 0

                If axis.Ref.Type = 0 Then
                    ' Log majors sit at whole exponents from Minimum to Maximum, counted back from
                    ' Maximum. Example: Minimum 0 and Maximum 3 give 4 ticks at 0, 1, 2 and 3.
                    ' An end that a reference line or point moved off a whole exponent keeps the
                    ' ticks inside the axis, within a billionth (a logarithm may be a rounding
                    ' error off its whole exponent).
                    Dim topExponent As Integer = CInt(Math.Floor(Math.Round(axis.Ref.Maximum, 9)))
                    ' Example: Minimum 0.5 and Maximum 3.2 give a ceiling of 1 and a floor of 3,
                    ' so 3 ticks at 1, 2 and 3.
                    axis.Ref.MajorCount = topExponent - CInt(Math.Ceiling(Math.Round(axis.Ref.Minimum, 9))) + 1
                    axis.Ref.NumRefs = axis.Ref.MajorCount
                    ReDim axis.Ref.RefLab(axis.Ref.MajorCount)
                    ReDim axis.Ref.RefValue(axis.Ref.MajorCount)
                    ' The base is LogBaseId + 2, as in ComputeLogMinorTicks.
                    b = axis.LogBaseId + 2

                    For i = 1 To axis.Ref.MajorCount
                        If i = axis.Ref.MajorCount Then
                            Xi = topExponent
                        Else
                            ' Exponents count back from topExponent: with 4 ticks and a top of 3,
                            ' the first tick is 0.
                            Xi = topExponent - (axis.Ref.MajorCount - i)
                        End If
                        axis.Ref.RefValue(i) = Xi
                        If axis.LogFormat = 0 Then ' linear labels
                            ' Exponents of 300 or more get resource string 321859 instead of a
                            ' number. Below that, Str formats b ^ Xi, and Trim drops the leading
                            ' space Str adds for non-negative numbers.
                            If Xi < 300.0# Then
                                LabelText = Trim(Str(b ^ Xi))
                            Else
                                LabelText = StringTable5.GetResourceId(321859)
                            End If
                        Else ' log format labels
                            axis.Ref.Label.Text = Xi.ToString

                            ' The exponent is measured at half the label font size and the size is
                            ' then put back; only the widest exponent is kept in TotalLog.
                            FontSize = axis.Ref.Label.Font.Size
                            axis.Ref.Label.Font.Size = CInt(axis.Ref.Label.Font.Size * 0.5)

                            PlotLayoutHelpers.MeasureTextLine(axis.Ref.Label, Xlabel, Ylabel, gr)
                            axis.Ref.Label.Font.Size = CInt(FontSize)

                            ' check width only
                            If TotalLog < Xlabel Then
                                TotalLog = Xlabel
                            End If

                            ' The log-format label joins the base, resource string 319940 and the
                            ' exponent.
                            LabelText = b.ToString & StringTable5.GetResourceId(319940) & Xi.ToString
                        End If
                        axis.Ref.RefLab(i) = LabelText
                    Next i
                End If

                ' Reset here so a previous layout's sizes do not carry over, including on a log
                ' axis whose labels were not rebuilt.
                axis.Ref.LabHeight = 0
                axis.Ref.LabWidth = 0

                If axis.LogFormat = 0 Then
                    ' get width
                    For i = 1 To axis.Ref.MajorCount
                        axis.Ref.Label.Text = axis.Ref.RefLab(i)
                        PlotLayoutHelpers.MeasureTextLine(axis.Ref.Label, Xlabel, Ylabel, gr)
                        If axis.Ref.LabWidth < Xlabel Then axis.Ref.LabWidth = Xlabel
                        If axis.Ref.LabHeight < Ylabel Then axis.Ref.LabHeight = Ylabel
                    Next i
                Else
                    BaseValue = axis.LogBaseId + 2
                    axis.Ref.Label.Text = BaseValue.ToString
                    PlotLayoutHelpers.MeasureTextLine(axis.Ref.Label, Xlabel, Ylabel, gr)
                    ' A log-format label's width is the base text plus the widest half-size
                    ' exponent, and its height is that of the base text alone.
                    axis.Ref.LabWidth = Xlabel + TotalLog
                    axis.Ref.LabHeight = Ylabel
                End If
                ' Log minor ticks are redone on every call, whatever Ref.Type is.
                ComputeLogMinorTicks(axis)
        End Select

    End Sub


    ''' <summary>
    ''' Only axes whose Ref.Type is 1, which LoadAxisSettings sets for Scale 0, are changed; other
    ''' types are left untouched. Only RefLab is written here, while RefValue is sized to match.
    ''' </summary>
    Public Sub LayoutAxisLabels(ByRef axis As AxisParmsType, ByRef subs As AXSubsType)

        ' --------------------------------------------------------
        ' purpose: Sets up axis reference labels evenly spaced between
        '   the axis minimum and maximum. Uses subs.Fmt to format numbers.
        ' --------------------------------------------------------
        Dim FormatStr As String
        Dim i As Integer
        Dim LabelText As String
        Dim Num As Double
        Dim LogNum As Integer

        If axis.Ref.Type = 1 Then

            Dim jEnd As Integer
            ' jEnd is the last 0-based label index. A MajorCount of 1 gives only the Minimum
            ' label, and 0 gives none.
            jEnd = axis.Ref.MajorCount - 1
            axis.Ref.Label.Text = ""

            ' An empty subs.Fmt falls back to a pattern built from DecimalsIn and Characters.
            If Len(subs.Fmt) <= 0 Then
                FormatStr = PlotMath.BuildDigitPattern(axis.Ref.DecimalsIn, axis.Ref.Characters, True)
            Else
                FormatStr = subs.Fmt
            End If

            axis.Ref.NumRefs = jEnd + 1
            ReDim axis.Ref.RefLab(axis.Ref.NumRefs)
            ReDim axis.Ref.RefValue(axis.Ref.NumRefs)

            For i = 0 To jEnd

                If axis.LogFormat = 0 Then

                    If i = 0 Then
                        Num = axis.Ref.Minimum
                    Else
                        If i = jEnd Then
                            Num = axis.Ref.Maximum
                        Else
                            ' Inner labels are interpolated and both ends set exactly: 0 to 100
                            ' with 5 labels gives 0, 25, 50, 75 and 100. The division by jEnd is
                            ' reached only when jEnd is at least 2.
                            Num = axis.Ref.Minimum + (axis.Ref.Maximum - axis.Ref.Minimum) * i / jEnd
                        End If
                    End If

                    ' A non-zero AppGlobals.GroupIndex shows magnitudes only, so -25 is labelled
                    ' 25.
                    If AppGlobals.GroupIndex <> 0 Then
                        Num = Math.Abs(Num)
                    End If
                    LabelText = Format(Num, FormatStr)
                Else
                    If i = jEnd Then
                        LogNum = CInt(axis.Ref.Maximum)
                    Else
                        ' Log labels count back from Maximum by whole exponents. CInt rounds
                        ' halves to even, so a Maximum of 2.5 gives 2.
                        LogNum = CInt(axis.Ref.Maximum - (jEnd - i))
                    End If

                    If axis.LogFormat = 0 Then
                        If LogNum < 300.0# Then
                            LabelText = Trim(Str(10 ^ LogNum))
                        Else
                            LabelText = StringTable5.GetResourceId(321859)
                        End If
                    Else
                        LabelText = StringTable5.GetResourceId(1955) & Trim(Str(LogNum))
                    End If
                End If

                axis.Ref.Label.Text = LabelText
                ' Label i goes to RefLab(i + 1), keeping the 1-based layout; Label.Text ends as
                ' the last label.
                axis.Ref.RefLab(i + 1) = LabelText

            Next i

            LabelText = ""
            FormatStr = ""
        End If

    End Sub

    ''' <summary>
    ''' Only alignment, margins, shifts and rotation are copied; every other field of target, such
    ''' as its text, stays as it was.
    ''' </summary>
    Public Sub CopyTextLineStyle(ByVal source As TextLineStructure, _
                                 ByRef target As TextLineStructure)

        ' ---------------------------------------------
        ' copies text settings from one structure to another
        ' ---------------------------------------------

        target.HortAlign = source.HortAlign
        target.VertAlign = source.VertAlign
        target.MarginAbove = source.MarginAbove
        target.MarginBelow = source.MarginBelow
        target.ShiftH = source.ShiftH
        target.ShiftV = source.ShiftV
        target.Rotation = source.Rotation
    End Sub


    Public Sub ResetScatterPlot(ByRef plot As ScatterPlotType)

        ' --------------------------------------------------
        ' not used: leave here
    End Sub

    Public Sub ResetPlotState(ByRef value As Integer, ByRef plot As ScatterPlotType)
    End Sub

    ''' <summary>
    ''' Replaces six resource tokens in the text, two with HeaderText, two with FooterText and two
    ''' with TitleText, then draws it at (x, y) with its own alignment. textLine is ByRef, so the
    ''' replaced text stays in the caller's structure and later calls find no tokens left. Empty or
    ''' inactive text draws nothing.
    ''' </summary>
    Public Sub DrawTextLines( _
                                ByRef x As Integer, _
                                ByRef y As Integer, _
                                ByRef textLine As TextLineStructure, _
                                ByRef mode As Integer, _
                                ByRef gr As Graphics)

        ' -------------------------------------------------------
        ' converts symbol codes in the text to their display
        '   characters and draws the text line
        ' -------------------------------------------------------

        If (Len(textLine.Text) > 0 And textLine.Active) Then
            If InStr(textLine.Text, StringTable5.GetResourceId(321874)) > 0 Then _
                    textLine.Text = FormattingHelpers.ReplaceAll(textLine.Text, _
                                     StringTable5.GetResourceId(321874), _
                                     AppGlobals.HeaderText)

            If InStr(textLine.Text, StringTable5.GetResourceId(321881)) > 0 Then _
                    textLine.Text = FormattingHelpers.ReplaceAll(textLine.Text, _
                                     StringTable5.GetResourceId(321881), _
                                     AppGlobals.HeaderText)

            If InStr(textLine.Text, StringTable5.GetResourceId(321888)) > 0 Then _
                    textLine.Text = FormattingHelpers.ReplaceAll(textLine.Text, _
                                     StringTable5.GetResourceId(321888), _
                                     AppGlobals.FooterText)

            If InStr(textLine.Text, StringTable5.GetResourceId(321895)) > 0 Then _
                    textLine.Text = FormattingHelpers.ReplaceAll(textLine.Text, _
                                     StringTable5.GetResourceId(321895), _
                                     AppGlobals.FooterText)

            If InStr(textLine.Text, StringTable5.GetResourceId(321902)) > 0 Then _
                    textLine.Text = FormattingHelpers.ReplaceAll(textLine.Text, _
                                     StringTable5.GetResourceId(321902), _
                                     AppGlobals.TitleText)

            If InStr(textLine.Text, StringTable5.GetResourceId(321909)) > 0 Then _
                    textLine.Text = FormattingHelpers.ReplaceAll(textLine.Text, _
                                     StringTable5.GetResourceId(321909), _
                                     AppGlobals.TitleText)

            ' The same (x, y) is passed twice, as both point pairs DrawTextLine takes.
            AxisTextDrawing.DrawTextLine(gr, _
                     textLine, _
                     x, _
                     y, _
                     x, _
                     y, _
                     textLine.HortAlign, _
                     textLine.VertAlign)
        End If

    End Sub

    Public Sub DrawTextLines(ByRef x As Integer, _
                             ByRef y As Integer, _
                             ByRef mode As Integer, _
                             ByRef textLine As TextLineStructure, _
                             ByRef value As Integer)
    End Sub

    ''' <summary>
    ''' Returns one ARGB value for the fill: the solid colour, a middle gradient stop, or black for
    ''' any other brush type.
    ''' </summary>
    Public Function GetFillArgb(ByRef fill As FillStructure) As Integer

        ' ---------------------------------------------
        ' extracts the brush source color from fill
        ' ---------------------------------------------
        With fill
            Select Case .BrushType

                Case PassFillStyleConstants.pSolid
                    GetFillArgb = .SolidColor.ToArgb

                Case PassFillStyleConstants.pGradient
                    Dim i As Integer
                    ' A gradient uses a middle stop: N of 1–2 uses color 1, 3–4 color 2, and so
                    ' on, also above 8: N 9 gives 5 and N 11 gives 6.
                    Select Case .Gradient.N
                        Case 1, 2
                            i = 1
                        Case 3, 4
                            i = 2
                        Case 5, 6
                            i = 3
                        Case 7, 8
                            i = 4
                        Case Else
                            i = (.Gradient.N + 1) \ 2
                    End Select
                    ' Stops are read from index 1, so Gradient.Color needs at least i + 1 slots,
                    ' as InitGradientFill and InitDefaultFill size it.
                    GetFillArgb = .Gradient.Color(i).ToArgb

                Case Else
                    GetFillArgb = Color.Black.ToArgb
            End Select
        End With

    End Function

    Public Sub ResetLineValues(ByRef value1 As Integer, _
                               ByRef value2 As Integer, _
                               ByRef value3 As Integer, _
                               ByRef value4 As Integer, _
                               ByRef value5 As Integer, _
                               ByRef value6 As Integer, _
                               ByRef value7 As Integer)
    End Sub

    ''' <summary>
    ''' Draws a one-pixel black line after multiplying every coordinate by the fixed factor, so 100
    ''' becomes about 6.11.
    ''' </summary>
    Public Sub DrawScaledLine(ByRef gr As Graphics, _
                              ByVal x1 As Integer, _
                              ByVal y1 As Integer, _
                              ByVal x2 As Integer, _
                              ByVal y2 As Integer, _
                              ByRef value1 As Integer, _
                              ByRef value2 As Integer)
        Dim InInch As Single
        ' Pens.Black is a shared stock pen, so it is not disposed here.
        Dim linePen As Pen = Pens.Black
        InInch = 0.06111111F
        gr.DrawLine(linePen, x1 * InInch, y1 * InInch, x2 * InInch, y2 * InInch)
    End Sub

    ''' <summary>
    ''' The caller keeps ownership of linePen and disposes it.
    ''' </summary>
    Public Sub DrawPenLine(ByRef gr As Graphics, _
                           ByVal linePen As Pen, _
                           ByVal x1 As Integer, _
                           ByVal y1 As Integer, _
                           ByVal x2 As Integer, _
                           ByVal y2 As Integer)

        ' ----------------------------------------------------
        ' redirects to windows code
        ' ----------------------------------------------------
        gr.DrawLine(linePen, x1, y1, x2, y2)
    End Sub

    ''' <summary>
    ''' Builds a brush from the fill over the line's bounding box and draws the line with it.
    ''' IsColorBar and Bounds are changed on LineFill, the DeepClone result, not on the fill passed
    ''' in.
    ''' </summary>
    Public Sub DrawBoundedLine(ByVal x1 As Integer, _
                               ByVal y1 As Integer, _
                               ByVal x2 As Integer, _
                               ByVal y2 As Integer, _
                               ByVal thickness As Integer, _
                               ByVal colorIndex As Integer, _
                               ByVal fill As FillStructure, _
                               ByRef gr As Graphics)

        '-----------------------------------------------------
        ' purpose: Draws a line between (x1,y1) and (x2,y2) in device
        '   coordinates with a brush built from the fill settings.
        '   used to draw lines on axis box and tick marks
        ' thickness is the width of the line
        '-----------------------------------------------------
        Dim LineFill As FillStructure
        Dim ColorBar As Brush
        Dim LineThick As Pen
        Dim MaxX, MinX As Integer
        Dim DeltaX As Single
        Dim MaxY, MinY As Integer
        Dim DeltaY As Single

        LineFill = AppHelpers.DeepClone(fill)
        LineFill.IsColorBar = False

        MaxX = SpecialFunctions.Maximum(x1, x2)
        MaxY = SpecialFunctions.Maximum(y1, y2)
        MinX = SpecialFunctions.Minimum(x1, x2)
        MinY = SpecialFunctions.Minimum(y1, y2)
        DeltaY = Math.Abs(MaxY - MinY)
        DeltaX = Math.Abs(MaxX - MinX)

        ' Each side is at least 1, so a vertical or horizontal line still gets a non-empty area:
        ' (10, 5) to (10, 40) gives 1 by 35 at (10, 5).
        LineFill.Bounds.Height = SpecialFunctions.Maximum(DeltaY, 1.0F)
        LineFill.Bounds.Width = SpecialFunctions.Maximum(DeltaX, 1.0F)
        LineFill.Bounds.X = MinX
        LineFill.Bounds.Y = MinY
        ColorBar = New SolidBrush(Color.Black)

        PlotHelpers.CreateFillBrush(colorIndex, 1, LineFill, ColorBar)

        ' A thickness below 1 is raised to 1, and the pen is disposed right after drawing.
        LineThick = New Pen(ColorBar, SpecialFunctions.Maximum(thickness, 1))
        gr.DrawLine(LineThick, x1, y1, x2, y2)
        LineThick.Dispose()
    End Sub    ' DrawAxesLine

    ''' <summary>
    ''' Draws a horizontal or vertical line stretched by ends.AddToStart and ends.AddToEnd; any
    ''' other line is drawn between the given points unchanged. xi and yi hold the two x
    ''' coordinates, and L3 and L4 the two y coordinates.
    ''' </summary>
    Public Sub DrawLineWithEnds(ByVal symbolCode As Integer, _
                                ByVal x1 As Integer, _
                                ByVal y1 As Integer, _
                                ByVal x2 As Integer, _
                                ByVal y2 As Integer, _
                                ByVal lineGroups As LineGroupsStructure, _
                                ByVal ends As LineAddEndsType, _
                                ByVal symbolGroups As SymbolGroupsStructure, _
                                ByRef gr As Graphics)

        ' -------------------------------------------------
        ' draws a line between two points, extended at the ends
        ' -------------------------------------------------

        ' ------- SET BASIC LINE PARAMETERS & PEN -------
        Dim O2 As LinePointsStructure
        Dim LineThick As Pen
        LineThick = New Pen(Color.Black, 1)

        ' ------- ESTABLISH THE ENDPOINTS OF THE LINE -------
        Dim L3, L4, xi, yi As Single
        ' xi, yi The x values to input into the line command
        Dim Deltax, Deltay As Single ' The differences between the x and y values
        Deltax = Math.Abs(x1 - x2)
        Deltay = Math.Abs(y1 - y2)

        xi = x1
        yi = x2
        L3 = y1
        L4 = y2
        ' A vertical line starts at its larger y, moved out by AddToStart, and ends at its smaller
        ' y, moved out by AddToEnd: y from 10 to 50 with 3 and 2 becomes 53 to 8.
        If x1 = x2 Then
            If y1 > y2 Then
                L3 = y1 + ends.AddToStart
                L4 = y2 - ends.AddToEnd
            Else
                L3 = y2 + ends.AddToStart
                L4 = y1 - ends.AddToEnd
            End If
        ElseIf y1 = y2 Then
            ' A horizontal line starts at its smaller x, pulled left by AddToStart, and ends at
            ' its larger x, pushed right by AddToEnd: 20 to 60 with 3 and 2 becomes 17 to 62.
            If x1 < x2 Then
                xi = x1 - ends.AddToStart
                yi = x2 + ends.AddToEnd
            Else
                xi = x2 - ends.AddToStart
                yi = x1 + ends.AddToEnd
            End If
        End If

        ' ------- DRAW THE LINE -------
        ' An end extended past the picture's left or top edge is drawn there, as one past its
        ' right or bottom edge is.
        O2.BX1 = xi
        O2.BY1 = L3
        O2.BX2 = yi
        O2.BY2 = L4
        O2.X1 = xi
        O2.X2 = yi
        O2.Y1 = L3
        O2.Y2 = L4
        ' The endpoints go into O2 twice, as BX/BY and as X/Y, and CreateSymbolArrowPen sets up
        ' LineThick from them and the symbol code, so it receives the point order chosen above.
        GraphicsHelpers.CreateSymbolArrowPen(symbolCode, lineGroups, O2, LineThick, symbolGroups)

        ' AntiAlias stays set on gr after the call.
        gr.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        gr.DrawLine(LineThick, xi, L3, yi, L4)
        LineThick.Dispose()

    End Sub

    ''' <summary>
    ''' Draws a line with the symbol pen and no extension. A vertical line runs from its larger y to
    ''' its smaller, a horizontal one from its smaller x to its larger, and a slanted line keeps the
    ''' order given.
    ''' </summary>
    Public Sub DrawDiagonalLine(ByVal symbolCode As Integer, _
                                ByVal x1 As Integer, _
                                ByVal y1 As Integer, _
                                ByVal x2 As Integer, _
                                ByVal y2 As Integer, _
                                ByRef lineGroups As LineGroupsStructure, _
                                ByRef symbolGroups As SymbolGroupsStructure, _
                                ByRef gr As Graphics)

        ' ------- SET BASIC LINE PARAMETERS & PEN -------

        Dim LineThick As Pen
        LineThick = New Pen(Color.Black, 1)

        ' ------- ESTABLISH THE ENDPOINTS OF THE LINE -------
        ' L1, L2 The x values; L3, L4 the y values of the line
        Dim L1, L2, L3, L4 As Single
        Dim O2 As LinePointsStructure  ' sets up an offset line
        Dim Deltax, Deltay As Single ' The differences between the x and y values
        Deltax = Math.Abs(x1 - x2)
        Deltay = Math.Abs(y1 - y2)

        L1 = x1
        L2 = x2
        L3 = y1
        L4 = y2
        If x1 = x2 Then
            If y1 > y2 Then
                L3 = y1
                L4 = y2
            Else
                L3 = y2
                L4 = y1
            End If
        ElseIf y1 = y2 Then
            If x1 < x2 Then
                L1 = x1
                L2 = x2
            Else
                L1 = x2
                L2 = x1
            End If
        End If

        ' ------- DRAW THE LINE -------
        O2.BX1 = L1
        O2.BY1 = L3
        O2.BX2 = L2
        O2.BY2 = L4
        O2.X1 = L1
        O2.X2 = L2
        O2.Y1 = L3
        O2.Y2 = L4
        GraphicsHelpers.CreateSymbolArrowPen(symbolCode, lineGroups, O2, LineThick, symbolGroups)

        gr.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        gr.DrawLine(LineThick, L1, L3, L2, L4)
        LineThick.Dispose()

    End Sub

    ''' <summary>
    ''' Draws one line with the pen CreateSymbolArrowPen builds for the symbol code. For codes other
    ''' than 5 and 16, vertical lines run from the larger y and horizontal lines from the smaller x,
    ''' as in DrawDiagonalLine.
    ''' </summary>
    Public Sub DrawLineSegment(ByVal symbolCode As Integer, _
                               ByVal x1 As Integer, _
                               ByVal y1 As Integer, _
                               ByVal x2 As Integer, _
                               ByVal y2 As Integer, _
                               ByRef lineGroups As LineGroupsStructure, _
                               ByRef symbolGroups As SymbolGroupsStructure, _
                               ByRef gr As Graphics)

        ' ------- SET BASIC LINE PARAMETERS & PEN -------
        Dim SymCode As Integer
        Dim O2 As LinePointsStructure
        Dim LineThick As Pen
        LineThick = New Pen(Color.Black, 1)

        ' L1, L2 The x values; L3, L4 the y values of the line
        Dim L1, L2, L3, L4 As Single
        Dim Deltax, Deltay As Single ' The differences between the x and y values

        Deltax = Math.Abs(x1 - x2)
        Deltay = Math.Abs(y1 - y2)
        L1 = x1
        L2 = x2
        L3 = y1
        L4 = y2
        SymCode = symbolCode

        ' For codes 16 and 5 the endpoints keep the order in which they were passed.
        Select Case SymCode
            Case 16
                ' the large T symbol uses the pen of code 2
                SymCode = 2
            Case 5
                ' a box plot's whiskers run from the box out to their fences, the lower one down or left
            Case Else
                ' ------- ESTABLISH THE ENDPOINTS OF THE LINE -------
                If x1 = x2 Then
                    If y1 > y2 Then
                        L3 = y1
                        L4 = y2
                    Else
                        L3 = y2
                        L4 = y1
                    End If
                ElseIf y1 = y2 Then
                    If x1 < x2 Then
                        L1 = x1
                        L2 = x2
                    Else
                        L1 = x2
                        L2 = x1
                    End If
                End If
        End Select

        ' ------- DRAW THE LINE -------
        ' An end extended past the picture's left or top edge is drawn there, as one past its
        ' right or bottom edge is.
        O2.BX1 = L1
        O2.BY1 = L3
        O2.BX2 = L2
        O2.BY2 = L4
        O2.X1 = L1
        O2.X2 = L2
        O2.Y1 = L3
        O2.Y2 = L4
        GraphicsHelpers.CreateSymbolArrowPen(SymCode, lineGroups, O2, LineThick, symbolGroups)

        gr.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        gr.DrawLine(LineThick, L1, L3, L2, L4)
        LineThick.Dispose()

    End Sub

    ''' <summary>
    ''' Fills a size by size marker with its top-left corner at (x, y): a circle when size is above
    ''' 2, a square for 2 or less. The smoothing mode is saved, set to AntiAlias for the fill and
    ''' then restored, so gr is left as it was.
    ''' </summary>
    Public Sub FillMarker(ByVal x As Integer, _
                          ByVal y As Integer, _
                          ByVal size As Integer, _
                          ByVal markerBrush As Brush, _
                          ByRef gr As Graphics)

        ' fills a circle, or a square for small sizes
        Dim SaveSmoothingMode As Integer
        SaveSmoothingMode = gr.SmoothingMode

        Dim sPoint2_X, sPoint2_Y As Integer

        sPoint2_X = x + size
        sPoint2_Y = y + size

        gr.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

        If size > 2 Then
            gr.FillEllipse(markerBrush, x, y, size, size)
        Else
            gr.FillRectangle(markerBrush, x, y, size, size)
        End If

        gr.SmoothingMode = SaveSmoothingMode
    End Sub

    Public Sub DrawLineType(ByRef value As Integer, ByRef line As LineType)
    End Sub

    ''' <summary>
    ''' The line's two points go through DrawScaledLine, so they are scaled by the same fixed
    ''' factor.
    ''' </summary>
    Public Sub DrawLineType(ByRef gr As Graphics, ByRef line As LineType)
        Dim Dum1, Dum2 As Integer
        DrawScaledLine(gr, line.X0, line.Y0, line.X1, line.Y1, Dum1, Dum2)
    End Sub

    Public Sub ResetLabelText(ByRef value1 As Integer, _
                              ByRef value2 As Integer, _
                              ByRef value3 As Integer, _
                              ByRef value4 As Integer, _
                              ByRef value5 As Integer, _
                              ByRef text As String)
    End Sub

    ''' <summary>
    ''' Lays out the four axes with the AXSubsType overload of LayoutAxisLabels, so only axes with
    ''' Ref.Type 1 change. Left and right format with resource string 26067, and bottom and top with
    ''' the string GetBlankString returns for subs.HVarNo.
    ''' </summary>
    Public Sub SetupAxisFormats(ByRef plot As ScatterPlotType, ByRef subs As SPSubsType)
        '----------------------------------------------------------
        ' sets up the reference labels of the four axes
        '----------------------------------------------------------

        Dim f As AXSubsType

        f.Fmt = StatTransferBridge.GetBlankString(subs.VVarNo)
        f.Fmt = StringTable5.GetResourceId(26067)

        LayoutAxisLabels(plot.AxisLeft, f)
        LayoutAxisLabels(plot.AxisRight, f)

        f.Fmt = StatTransferBridge.GetBlankString(subs.HVarNo)
        LayoutAxisLabels(plot.AxisBottom, f)
        LayoutAxisLabels(plot.AxisTop, f)

    End Sub

    Public Sub SetupAxisFormats( _
        ByRef gr As Graphics, _
        ByRef plot As ScatterPlotType, _
        ByRef subs As SPSubsType)
    End Sub

    ''' <summary>
    ''' Returns a new pen in penColor. dashStyle becomes the Drawing2D.DashStyle member with that
    ''' number, where 0 is Solid and 1 is Dash. The caller owns the pen and disposes it.
    ''' </summary>
    Public Function CreateDashedPen( _
       ByRef penColor As Color, _
       ByRef dashStyle As Integer, _
       ByRef width As Integer) As Pen
        ' ----------------------------------------------
        ' create a dash line pen
        ' ----------------------------------------------
        CreateDashedPen = New Pen(penColor)

        CreateDashedPen.DashStyle = dashStyle
        CreateDashedPen.Width = width
    End Function

    Public Sub ResetPen(ByRef penSettings As PenType)
        'not used
    End Sub

    Public Sub ResetPlotBounds(ByRef value1 As Integer, _
                               ByRef value2 As Integer, _
                               ByRef value3 As Integer, _
                               ByRef value4 As Integer, _
                               ByRef value5 As Integer, _
                               ByRef value6 As Integer, _
                               ByRef value7 As Integer, _
                               ByRef value8 As Integer)
    End Sub

    Public Sub ResetControlLayout(ByRef value1 As Integer, _
                                  ByRef value2 As Integer, _
                                  ByRef target As Control, _
                                  ByRef value3 As Integer, _
                                  ByRef value4 As Integer, _
                                  ByRef value5 As Integer)
    End Sub

    Public Sub FillMarker( _
                        ByRef value1 As Integer, _
                        ByRef value2 As Integer, _
                        ByRef value3 As Integer, _
                        ByRef value4 As Integer)
        ' not used
    End Sub

    Public Sub FillMarker( _
                        ByRef gr As Graphics, _
                        ByRef x As Integer, _
                        ByRef y As Integer, _
                        ByRef value As Integer)

        ' ----------------------------------------------------
        ' draws a point as a line of zero length
        ' ----------------------------------------------------
        Dim J1 As Integer
        ' The point goes through DrawScaledLine, so it is scaled like any other line.
        DrawScaledLine(gr, x, y, x, y, value, J1)
    End Sub

    Public Sub ResetPointBuffer( _
                                ByRef count As Integer, _
                                ByRef points() As PointApiType, _
                                ByRef value1 As Integer, _
                                ByRef value2 As Integer, _
                                ByRef value3 As Integer, _
                                ByRef value4 As Integer)
    End Sub

    Public Sub ResetFillValues(ByRef value1 As Integer, _
                               ByRef value2 As Integer, _
                               ByRef value3 As Integer, _
                               ByRef value4 As Integer, _
                               ByRef value5 As Integer, _
                               ByRef value6 As Integer, _
                               ByRef value7 As Integer)
    End Sub

    Public Sub FillArea( _
                        ByRef gr As Graphics, _
                        ByRef x As Integer, _
                        ByRef y As Integer, _
                        ByRef width As Integer, _
                        ByRef height As Integer, _
                        ByRef value1 As Integer, _
                        ByRef value2 As Integer)
        ' Purpose: Fills the rectangle defined by the upper left point and size
        Dim FillBrush As Brush = Brushes.Black
        ' Brushes.Black is a shared stock brush, so it is not disposed.
        gr.FillRectangle(FillBrush, CSng(x), CSng(y), CSng(width), CSng(height))

    End Sub

    Public Sub ResetTicks(ByRef value1 As Integer, _
                          ByRef value2 As Integer, _
                          ByRef value3 As Integer, _
                          ByRef value4 As Integer, _
                          ByRef value5 As Integer, _
                          ByRef value6 As Integer, _
                          ByRef value7 As Integer)
    End Sub

    Public Sub ResetLabel(ByRef index As Integer, _
                          ByRef text As String, _
                          ByRef value As Integer)
    End Sub

    ''' <summary>
    ''' value * multiplier is Long arithmetic, so an overflow raises OverflowException before any
    ''' scaling. Example: 3, 4 and -2 give 0.12.
    ''' </summary>
    Public Function ScaleByPowerOfTen(ByVal value As Long, ByVal multiplier As Integer, _
                                      ByVal exponent As Integer) As Double
        ' -------------------------------------------------
        ' computes value*multiplier*10^exponent
        ' -------------------------------------------------
        Dim X As Double
        X = value * multiplier
        Dim i, j As Integer
        ' Each power of ten is applied as one multiply or divide per loop pass, so exponent 3
        ' multiplies three times; exponent 0 returns the product unchanged.
        If exponent > 0 Then
            For i = 1 To exponent
                X = X * 10.0#
            Next i
        ElseIf exponent <> 0 Then
            For j = 1 To -exponent
                X = X / 10.0#
            Next j
        End If
        ScaleByPowerOfTen = X
    End Function

    ''' <summary>
    ''' Shows the fill dialog modally for a new FillStructure, gives the result the picture
    ''' rectangle as its bounds, and sets gr to pixel units.
    ''' </summary>
    Public Sub SetupPageSize(ByRef gr As Graphics, _
                             ByRef plot As ScatterPlotType)

        '-----------------------------------------
        ' sets up the page fill and the page unit for printing
        '-----------------------------------------
        Dim PictureRect As RectangleF = New RectangleF(0, 0, plot.Meta.RightEdge, plot.Meta.Bottom)

        Dim FillRend As FillStructure
        ShowFillColorDialog(FillRend)
        FillRend.Bounds = PictureRect

        gr.PageUnit = GraphicsUnit.Pixel
    End Sub

    Public Sub RenderToMetafile(ByRef gr As Graphics, _
                                ByRef picture As Imaging.Metafile, _
                                ByRef plot As ScatterPlotType, _
                                ByRef symbols() As SymType, _
                                ByRef font As FontType, _
                                ByRef mode As Integer, _
                                ByRef fileName As String)
        '-----------------------------------------
        ' Prepares the picture area for a metafile image of the plot
        '----------------------------------------

        Dim PictureRect As RectangleF         'creates PictureRect in the new scale
        Dim PictureGraphics As Graphics
        PictureGraphics = My.Forms.FigForm.CreateGraphics()
        ' stores hdc
        Dim Hdc As IntPtr
        Hdc = PictureGraphics.GetHdc

        ' The picture size is the plot's RightEdge and Bottom times AppGlobals.ScaleFactor: 800 by
        ' 600 at a factor of 2 gives 1600 by 1200.
        PictureRect = New RectangleF( _
                0, _
                0, _
                plot.Meta.RightEdge * AppGlobals.ScaleFactor, _
                plot.Meta.Bottom * AppGlobals.ScaleFactor)

    End Sub

    Public Sub SetupPageSize(ByRef value As Integer, ByRef plot As ScatterPlotType, _
                             ByRef symbols() As SymType, ByRef font As FontType, _
                             ByRef mode As Integer, _
                             ByRef fileName As String)

    End Sub


    ''' <summary>
    ''' The legend takes the group count, and TitleTop1 takes the default colour and font. The other
    ''' three titles and the four axis labels are then assigned TitleTop1, and the legend label
    ''' takes only the font name.
    ''' </summary>
    Public Sub ApplyDefaultLabels(ByRef plot As ScatterPlotType)
        ' --------------------------------------------------
        ' update legend group
        plot.Legend.NumGroups = plot.PD.NumGroups

        'Text color is the default color
        plot.Labs.TitleTop1.Color = AppGlobals.ValueTable(0)
        'Text font is the default font
        plot.Labs.TitleTop1.Font = AppGlobals.FontSettings

        plot.Labs.TitleTop2 = plot.Labs.TitleTop1
        plot.Labs.TitleBottom2 = plot.Labs.TitleTop1
        plot.Labs.TitleBottom1 = plot.Labs.TitleTop1
        plot.AxisBottom.Label = plot.Labs.TitleTop1
        plot.AxisTop.Label = plot.Labs.TitleTop1
        plot.AxisLeft.Label = plot.Labs.TitleTop1
        plot.AxisRight.Label = plot.Labs.TitleTop1
        plot.Legend.Label.Font.FontName = AppGlobals.FontSettings.FontName

    End Sub

    ''' <summary>
    ''' Results are rounded by CInt, halves to even, so 2.5 becomes 2 and 3.5 becomes 4.
    ''' </summary>
    Public Sub RotatePoint(ByVal x As Single, _
                           ByVal y As Single, _
                           ByVal angle As Integer, _
                           ByRef rotatedX As Integer, _
                           ByRef rotatedY As Integer)

        ' --------------------------
        ' rotates the point (x, y) by angle degrees
        ' --------------------------

        Dim W, V As Double
        V = GraphicsHelpers.SinDegrees(angle)
        W = GraphicsHelpers.CosDegrees(angle)
        rotatedX = CInt(x * W - y * V)
        rotatedY = CInt(x * V + y * W)

    End Sub

    ''' <summary>
    ''' Returns 1, 2, 5 or 10 times a power of baseValue near value. Mode 0 rounds with cut points
    ''' 1.5, 3 and 7, and mode 1 rounds up: in base 10, 250 gives 200 in mode 0 and 500 in mode 1.
    ''' Non-positive input, and any other mode, give 0.
    ''' </summary>
    Public Function NiceStep(ByVal value As Double, _
                             ByVal baseValue As Double, _
                             ByVal mode As Integer) As Double

        'Calculates a rounded reference number for log scales
        Dim Temp1 As Double
        Dim TempNum1, TempNum2 As Double
        Dim LogNum As Integer

        If value > 0 And baseValue > 0 Then

            ' Math.Log(1000) / Math.Log(10) comes out just under 3, so LogNum is 2 and TempNum2 is
            ' 10. Both modes map 10 to 10, still giving 1000.
            LogNum = CInt(Math.Floor(LogBase(value, baseValue)))
            TempNum1 = baseValue ^ LogNum
            TempNum2 = value / TempNum1

            Select Case mode
                Case 0 'round
                    If TempNum2 < 1.5 Then
                        Temp1 = 1
                    ElseIf TempNum2 < 3 Then
                        Temp1 = 2
                    ElseIf TempNum2 < 7 Then
                        Temp1 = 5
                    Else
                        Temp1 = 10
                    End If
                Case 1 'round up
                    If TempNum2 <= 1 Then
                        Temp1 = 1
                    ElseIf TempNum2 <= 2 Then
                        Temp1 = 2
                    ElseIf TempNum2 <= 5 Then
                        Temp1 = 5
                    Else
                        Temp1 = 10
                    End If
            End Select

            NiceStep = Temp1 * TempNum1
        Else

            NiceStep = 0

        End If

    End Function

    ''' <summary>
    ''' Sets Meta.LegendLength from the longest of the legend title and the group texts, capped at 6
    ''' characters, plus 2, times the font size times 39. A longest text of 10 characters at size 10
    ''' gives 8 times 10 times 39, 3120. Nothing changes when GroupIndex is non-zero or there are no
    ''' groups.
    ''' </summary>
    Public Sub ComputeLegendLength(ByRef plot As ScatterPlotType, ByRef symbols() As SymType)

        If AppGlobals.GroupIndex <> 0 OrElse plot.Legend.NumGroups <= 0 Then Exit Sub
        plot.Meta.LegendLength = Len(plot.Legend.Label.Text)
        Dim i As Integer
        For i = 1 To plot.Legend.NumGroups
            If plot.Meta.LegendLength < Len(symbols(i).Text) Then _
                    plot.Meta.LegendLength = Len(symbols(i).Text)
        Next
        If plot.Meta.LegendLength > 6 Then plot.Meta.LegendLength = 6

        plot.Meta.LegendLength = (plot.Meta.LegendLength + 2) * plot.Legend.Label.Font.Size * 39

    End Sub

    ''' <summary>
    ''' Opens a file with a generated name in Random mode, with AppGlobals.CurrentIndex as the
    ''' record length, and returns its name and file number; the caller closes it with FileClose.
    ''' </summary>
    Public Sub OpenDataFile(ByRef fileName As String, ByRef fileNumber As Integer)
        ' opens a uniquely named file for random read or write

        fileName = FileUtilities.GenerateUniqueName(StringTable5.GetResourceId(321916), StringTable5.GetResourceId(321923))

        fileNumber = FreeFile()

        FileOpen(fileNumber, fileName, OpenMode.Random, , , AppGlobals.CurrentIndex)
    End Sub

    ''' <summary>
    ''' Appends non-empty values from items(1) on, growing the array one slot at a time. Nothing,
    ''' which VB compares as an empty string, is skipped too. A count of 0 replaces items with a
    ''' fresh array: appending "a" and then "b" from 0 leaves count 2, with items(1) "a" and
    ''' items(2) "b".
    ''' </summary>
    Public Sub AppendToArray(ByRef count As Integer, ByRef value As String, ByRef items() As String)

        ' appends a non-empty value to the array
        If (value > "") Then
            If count = 0 Then ReDim items(0)
            count = count + 1
            If count > UBound(items) Then
                ReDim Preserve items(count)
            End If
            items(count) = value
        End If

    End Sub

End Module
End Namespace
