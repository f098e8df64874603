' Numeric helpers behind chart drawing: nice linear and logarithmic axis bounds, number-format
' patterns, curve fitting and smoothing of scatter data, and a counter for unused file names.
' Interpolation runs GroupPointsByX, which averages points that share an x, then RunSolver and
' SolveBandedSystem for the knot slopes, then RunSmoothingPass, ComputeSpline and
' ComputeCubicCoefficients to evaluate the piecewise cubic at evenly spaced x. Local regression
' runs BuildFitSamples, which calls EvaluateFit for each output x, which calls FitLinearRegression
' on weighted nearest neighbours. SmoothSeries chains two ComputeMovingStats passes and a 1-2-1
' filter, and ComputeRegressionCurve fits a polynomial through centred normal equations held in
' TriangularIndex packed storage. Data arrays are read from index 1, AppGlobals.MinDoubleLimit
' marks a missing input or a failed fit, and UniqueCounter is the only module field, so it is the
' only state kept between calls.
Imports Microsoft.VisualBasic.CompilerServices

Namespace Charting
    Module PlotMath
        ''' <summary>
        ''' Public counter shared by every call to NextUniqueName. It is incremented before each
        ''' use, so starting from 10 the first candidate carries 11; nothing in this module resets
        ''' it, so numbers keep rising for as long as the module lives.
        ''' </summary>
        Public UniqueCounter As Integer = 10

        ''' <summary>
        ''' Builds a candidate from the base name, the counter and a suffix taken from StringTable5,
        ''' lets AxisTextDrawing.GetResourcePath turn it into a path, then bumps the counter and
        ''' retries while FileUtilities.FileExists reports nonzero. For example, with base "plot"
        ''' and counter 10 it tries the name with 11, then 12 if that one exists, and so on. The
        ''' loop has no upper limit, so it ends only when a free name turns up.
        ''' </summary>
        Public Function NextUniqueName(ByVal baseName As String) As String
            Dim candidate As String

            UniqueCounter += 1
            candidate = AxisTextDrawing.GetResourcePath(baseName + UniqueCounter.ToString + StringTable5.GetResourceId(7041))

            ' FileExists is treated as a numeric flag: any nonzero result means the name is taken
            ' and the counter moves on.
            While FileUtilities.FileExists(candidate) <> 0
                UniqueCounter += 1
                candidate = AxisTextDrawing.GetResourcePath(baseName + UniqueCounter.ToString + StringTable5.GetResourceId(7041))
            End While

            NextUniqueName = candidate
            Exit Function
        End Function

        Public Function ReadChartLabel(ByRef options As PassStructures.AnalysisOptions, ByRef simulation As PassStructures.SimulationSettings, ByRef plotType As Charting2.ScatterPlotType, ByRef worksheets() As PassStructures.WorksheetData, ByRef values() As Object, ByRef labels() As Object, ByRef numbers() As Double, ByRef columns() As Integer, ByRef names() As String, ByRef title As String, ByRef xLabel As String, ByRef yLabel As String, ByRef captions() As String, ByRef panel As PASS_2010.PanelFrm) As String

        End Function

        Public Function ReadChartCaption(ByRef options As PassStructures.AnalysisOptions, ByRef simulation As PassStructures.SimulationSettings, ByRef plotType As Charting2.ScatterPlotType, ByRef worksheets() As PassStructures.WorksheetData, ByRef values() As Object, ByRef labels() As Object, ByRef numbers() As Double, ByRef columns() As Integer, ByRef names() As String, ByRef title As String, ByRef xLabel As String, ByRef yLabel As String, ByRef captions() As String, ByRef panel As PASS_2010.PanelFrm) As String

        End Function

        ''' <summary>
        ''' Leaves low &lt;= high and never leaves them equal. Reversed values are swapped in place
        ''' through SpecialFunctions.SwapDoubleValues. Equal values are widened into an interval of
        ''' length 1 centred on them. The two cases are exclusive, and a swapped pair is never
        ''' equal, so no pair needs both.
        ''' </summary>
        Public Sub PadRange(ByRef low As Double, ByRef high As Double)
            '  1) If the variables are not ordered then interchange them.
            '  2) If the variables are equal then widen them to an interval of length 1.

            Dim first As Double
            Dim second As Double

            first = low
            second = high
            If first > second Then
                Call SpecialFunctions.SwapDoubleValues(low, high)
            ElseIf low = high Then
                ' high is computed from the low that was just lowered, so 3 and 3 become 2.5 and
                ' 3.5, keeping the old value at the centre.
                low = low - 0.5
                high = low + 1
            End If
        End Sub

        ''' <summary>
        ''' Evaluates the cubic Hermite polynomial on the interval x1..x2 with end values y1, y2 and
        ''' end slopes slope1, slope2. It writes the value into yValues and the derivative into
        ''' slopeValues for the count points starting at index start. outside(1) and outside(2)
        ''' count points lying left or right of the interval, which are extrapolated rather than
        ''' skipped. errorCode is -1 for no points, -2 for a zero-width interval and 0 otherwise;
        ''' ComputeSpline treats any negative code as fatal.
        ''' </summary>
        Public Sub ComputeCubicCoefficients(ByRef x1 As Double, ByRef x2 As Double, ByRef y1 As Double, ByRef y2 As Double, ByRef slope1 As Double, ByRef slope2 As Double, ByRef count As Integer, ByRef start As Integer, ByRef xValues() As Double, ByRef yValues() As Double, ByRef slopeValues() As Double, ByRef outside() As Integer, ByRef errorCode As Integer)
            Dim h As Double
            Dim leftLimit As Double
            Dim rightLimit As Double
            Dim secant As Double
            Dim d1 As Double
            Dim d2 As Double
            Dim c2 As Double
            Dim c2Twice As Double
            Dim c3 As Double
            Dim c3Triple As Double
            Dim dx As Double
            Dim k As Integer

            ' Checked before anything is written, so on this error errorCode is -1 and outside and
            ' the output arrays keep their old contents.
            If count < 1 Then
                ' set error flag and return
                errorCode = -1
                Exit Sub
            End If

            h = x2 - x1
            If h = 0 Then
                errorCode = -2
                Exit Sub
            End If

            ' initialize
            errorCode = 0
            outside(1) = 0
            outside(2) = 0

            ' The limits are in dx measured from x1, so the interval is 0..h when x2 > x1 and h..0
            ' when the interval is given reversed; the counts below then work for either
            ' orientation.
            If h < 0 Then
                leftLimit = h
            Else
                leftLimit = 0
            End If

            If h > 0 Then
                rightLimit = h
            Else
                rightLimit = 0
            End If

            ' The cubic is y1 + slope1*dx + c2*dx^2 + c3*dx^3, and these coefficients make it hit
            ' y2 with slope slope2 at dx = h. Example: interval 0..1, values 0 and 1, both slopes
            ' 0 give secant 1, d1 = d2 = -1, c2 = 3 and c3 = -2, the curve 3t^2 - 2t^3. Both
            ' slopes 1 give d1 = d2 = 0 and the straight line y = dx.
            secant = (y2 - y1) / h
            d1 = (slope1 - secant) / h
            d2 = (slope2 - secant) / h
            c2 = -(d1 + d1 + d2)
            ' c2Twice and c3Triple are the derivative's coefficients, since the derivative of
            ' c2*dx^2 + c3*dx^3 is 2*c2*dx + 3*c3*dx^2.
            c2Twice = c2 + c2
            c3 = (d1 + d2) / h
            c3Triple = c3 + c3 + c3

            For k = start To count + start - 1
                dx = xValues(k) - x1
                ' Horner form, which needs three multiplications per point and no powers.
                yValues(k) = y1 + dx * (slope1 + dx * (c2 + dx * c3))
                slopeValues(k) = slope1 + dx * (c2Twice + dx * c3Triple)

                ' count points to the left and to the right of the interval
                If dx < leftLimit Then
                    outside(1) = outside(1) + 1
                End If

                If dx > rightLimit Then
                    outside(2) = outside(2) + 1
                End If
            Next k
        End Sub

        ''' <summary>
        ''' Gives lower = Int(v*s + 0.75) and upper = Int(v*s + 1), where Int rounds down. The two
        ''' differ only when the fractional part of v*s is below 0.25: 2.2 gives lower 2 and upper
        ''' 3, while 2.3 gives 3 and 3. CInt raises an overflow error when the product is outside
        ''' the Integer range.
        ''' </summary>
        Public Sub ComputeTickBounds(ByVal value As Double, ByVal scale As Double, ByRef lower As Integer, ByRef upper As Integer)
            Dim lowValue As Double
            Dim highValue As Double

            lowValue = value * scale + 0.75
            highValue = value * scale + 1
            lower = CInt(Int(lowValue))
            upper = CInt(Int(highValue))
        End Sub

        ''' <summary>
        ''' Same rule as ComputeTickBounds with the scale given as a count; copying divisions into a
        ''' Double first keeps the product in floating point.
        ''' </summary>
        Public Sub ComputeTickBoundsByCount(ByVal value As Double, ByVal divisions As Integer, ByRef lower As Integer, ByRef upper As Integer)
            Dim count As Double
            Dim lowValue As Double
            Dim highValue As Double

            count = divisions
            lowValue = value * count + 0.75
            highValue = value * count + 1
            lower = CInt(Int(lowValue))
            upper = CInt(Int(highValue))
        End Sub

        ''' <summary>
        ''' Packs a 1-based symmetric matrix into its lower triangle stored row by row, so (i, j)
        ''' with i &gt;= j sits at i(i-1)/2 + j and (j, i) maps to the same slot. Example: (1,1) is
        ''' 1, (2,1) is 2, (2,2) is 3, and both (3,2) and (2,3) are 5. A matrix of size s needs
        ''' slots 1 to s(s+1)/2.
        ''' </summary>
        Public Sub TriangularIndex(ByRef row As Integer, ByRef col As Integer, ByRef index As Integer)
            ' row and column of an element in full symmetric storage,
            ' mapped to packed triangular storage
            Dim rowValue As Integer
            Dim colValue As Integer

            rowValue = row
            colValue = col
            If rowValue < colValue Then
                index = (col * col - col) \ 2 + row
            Else
                index = (row * row - row) \ 2 + col
            End If
        End Sub

        ''' <summary>
        ''' Local weighted regression at fit.XValue. It takes the NumNeighbors points nearest the
        ''' target, weights them by distance, fits a line or, for Degree 2, a parabola, and
        ''' optionally refits with robustness weights. The fitted value at the target is returned.
        ''' When the fit cannot be made it returns AppGlobals.MinDoubleLimit, which BuildFitSamples
        ''' tests for. NumNeighbors must not exceed NumPoints, which BuildFitSamples enforces.
        ''' </summary>
        Public Function EvaluateFit(ByRef fit As ChartHelpers.FitContext, ByRef xData() As Double, ByRef yData() As Double) As Double
            Dim intercept As Double
            Dim slope As Double
            Dim curvature As Double
            Dim nearestOrder() As Integer
            Dim residualOrder() As Integer

            ' Leaves before any array is sized; in this case the result is the Double default 0,
            ' not the sentinel returned by the later checks.
            If fit.NumPoints <= 0 Then Exit Function

            Dim distances(fit.NumPoints) As Double
            ' The fit is made in x measured from the target, so that data far from 0 (times in
            ' seconds) keep the spread of x and x^2 a quadratic needs; its value there is the intercept.
            Dim centred(fit.NumPoints) As Double
            Dim maxDistance As Double
            Dim minDistance As Double
            Dim iteration As Integer
            Dim k As Integer
            Dim idx As Integer
            Dim hasRight As Integer
            Dim hasLeft As Integer
            Dim residualScale As Double
            Dim ratio As Double
            Dim weight As Double
            Dim weights(fit.NumNeighbors) As Double
            Dim residuals(fit.NumNeighbors) As Double
            Dim xi As Double

            If fit.NumPoints < 3 Or fit.NumNeighbors < 1 Then
                EvaluateFit = AppGlobals.MinDoubleLimit
                Exit Function
            End If

            ' distance of each point from the target
            hasLeft = 0
            hasRight = 0
            ' A point exactly at the target sets both hasLeft and hasRight, so a target equal to
            ' the smallest or largest x still counts as inside the data.
            For k = 1 To fit.NumPoints
                distances(k) = Math.Abs(fit.XValue - xData(k))
                centred(k) = xData(k) - fit.XValue
                If fit.XValue >= xData(k) Then
                    hasLeft = 1
                End If

                If fit.XValue <= xData(k) Then
                    hasRight = 1
                End If
            Next k

            ' A target with no data on one side is not extrapolated: the sentinel comes back, and
            ' BuildFitSamples drops that output point.
            If hasLeft = 0 Or hasRight = 0 Then
                EvaluateFit = AppGlobals.MinDoubleLimit
                Exit Function
            End If
            ' ArgSortDoubles is relied on to fill nearestOrder with point indices in rising order
            ' of distance, so nearestOrder(1) is the nearest point and nearestOrder(k) the k-th
            ' nearest.
            Call SortRoutines.ArgSortDoubles(fit.NumPoints, distances, nearestOrder)

            ' The k-th nearest distance is the radius of the neighbourhood; under the tricube
            ' weight below, a neighbour at exactly this radius gets weight 0.
            maxDistance = distances(nearestOrder(fit.NumNeighbors))
            minDistance = distances(nearestOrder(1))

            ' tricube weights of the nearest points
            For k = 1 To fit.NumNeighbors
                ' When every neighbour sits at the same distance, or all sit on the target, the
                ' ratio is 0/0 or would make every weight 0, so equal weights are used instead.
                If maxDistance = 0 Or maxDistance = minDistance Then
                    weight = 1
                Else
                    ' Tricube weight (1 - r^3)^3 with r the distance over the radius. Example: r =
                    ' 0.5 gives 1 - 0.125 = 0.875, and 0.875 cubed is about 0.67; r = 1 gives 0.
                    weight = distances(nearestOrder(k)) / maxDistance
                    weight = 1 - weight * weight * weight
                    weight = weight * weight * weight
                End If

                weights(k) = weight
            Next k

            ' weights is indexed by neighbour rank k while the data are reached through
            ' nearestOrder(k); FitLinearRegression keeps the same pairing.
            FitLinearRegression(fit.NumNeighbors, fit.Degree, centred, yData, weights, nearestOrder, intercept, slope, curvature)

            ' robustness iterations
            If fit.RobustIterations > 0 Then
                For iteration = 1 To fit.RobustIterations
                    ' ReDim clears the previous iteration's residuals before the new ones are
                    ' written.
                    ReDim residuals(fit.NumNeighbors)

                    ' compute new residuals
                    For k = 1 To fit.NumNeighbors
                        idx = nearestOrder(k)
                        xi = centred(idx)

                        ' A zero curvature comes from a linear model or a degenerate quadratic;
                        ' both expressions give the same residual then, so this branch only drops
                        ' a term.
                        If curvature = 0.0 Then
                            residuals(k) = Math.Abs(yData(idx) - intercept - slope * xi)
                        Else
                            residuals(k) = Math.Abs(yData(idx) - intercept - slope * xi - curvature * xi * xi)
                        End If
                    Next k

                    ' compute weights
                    SortRoutines.ArgSortDoubles(fit.NumNeighbors, residuals, residualOrder)
                    ' Six times the median absolute residual becomes the cut-off. The middle
                    ' position is CInt((N + 1) / 2) with banker's rounding: N = 7 gives 4, N = 8
                    ' gives 4.5, which rounds to 4, and N = 10 gives 5.5, which rounds to 6.
                    residualScale = residuals(residualOrder(CInt((fit.NumNeighbors + 1) / 2))) * 6.0

                    ' A perfect fit makes the median residual, and so the scale, zero; the weights
                    ' are then left unchanged instead of dividing by zero.
                    If residualScale > 0.0 Then
                        For k = 1 To fit.NumNeighbors
                            ratio = residuals(k) / residualScale
                            ' Bisquare factor (1 - u^2)^2 with u the residual over the scale: u =
                            ' 0.5 gives 0.75^2 = 0.5625, and any residual of at least six medians
                            ' gets 0.
                            If ratio < 1.0 Then
                                ratio = 1.0 - ratio * ratio
                                ratio = ratio * ratio
                            Else
                                ratio = 0.0
                            End If
                            ' The factor multiplies the current weight, so after several
                            ' iterations each neighbour's weight is its tricube weight times every
                            ' iteration's factor.
                            weights(k) = weights(k) * ratio
                        Next k
                    End If

                    ' compute new estimate
                    FitLinearRegression(fit.NumNeighbors, fit.Degree, centred, yData, weights, nearestOrder, intercept, slope, curvature)
                Next iteration
            End If

            ' evaluate the fit at the target
            EvaluateFit = intercept
        End Function

        ''' <summary>
        ''' Weighted least squares for the n points listed in order(1..n), with weights(k) paired to
        ''' rank k. Degree 2 fits a quadratic and any other degree a line. The data are centred on
        ''' their weighted means, which shrinks the quadratic's normal equations to a 2x2 system
        ''' solved by Cramer's rule. When the system is too close to singular, the code falls back
        ''' to a line and then to a constant, and it returns all zeros when the total weight is
        ''' negligible.
        ''' </summary>
        Public Sub FitLinearRegression(ByRef n As Integer, ByRef degree As Integer, ByRef xData() As Double, ByRef yData() As Double, ByRef weights() As Double, ByRef order() As Integer, ByRef intercept As Double, ByRef slope As Double, ByRef curvature As Double)
            Dim tolerance As Double
            Dim det As Double
            Dim k As Integer
            Dim idx As Integer
            Dim sumW As Double
            Dim w As Double
            Dim wx As Double
            Dim xi As Double
            Dim sxx As Double
            Dim sxq As Double
            Dim meanX As Double = 0.0
            Dim sxy As Double
            Dim qi As Double
            Dim sqq As Double
            Dim meanX2 As Double = 0.0
            Dim sqy As Double
            Dim yi As Double
            Dim meanY As Double = 0.0

            ' The tolerance is AppGlobals.MinValue but never below 1e-20, so the determinant and
            ' variance tests below always have a positive floor.
            tolerance = AppGlobals.MinValue
            If tolerance < 1.0E-20 Then
                tolerance = 1.0E-20
            End If

            If degree = 2 Then
                ' quadratic model
                sumW = 0.0
                For k = 1 To n
                    idx = order(k)
                    w = weights(k)
                    xi = xData(idx)
                    yi = yData(idx)
                    wx = w * xi
                    ' The quadratic's second regressor is q = x^2, so meanX2 gathers the weighted
                    ' mean of x squared alongside the mean of x.
                    meanX = meanX + wx
                    meanX2 = meanX2 + wx * xi
                    meanY = meanY + w * yi
                    sumW = sumW + w
                Next k

                If sumW > tolerance Then
                    meanY = meanY / sumW
                    meanX = meanX / sumW
                    meanX2 = meanX2 / sumW

                    sxx = 0.0
                    sxq = 0.0
                    sqq = 0.0
                    sxy = 0.0
                    sqy = 0.0

                    For k = 1 To n
                        idx = order(k)
                        w = weights(k)
                        xi = xData(idx) - meanX
                        qi = xData(idx) * xData(idx) - meanX2
                        yi = yData(idx) - meanY
                        sxx = sxx + w * xi * xi
                        sxq = sxq + w * xi * qi
                        sqq = sqq + w * qi * qi
                        sxy = sxy + w * xi * yi
                        sqy = sqy + w * qi * yi
                    Next k

                    ' Determinant of the centred normal matrix [[sxx, sxq], [sxq, sqq]]. Example:
                    ' x = -1, 0, 1 and y = 1, 0, 1 with unit weights give sxx 2, sxq 0, sqq 2/3,
                    ' sxy 0 and sqy 2/3, so det is 4/3, slope 0, curvature 1 and intercept 2/3 -
                    ' 2/3 = 0, which is y = x^2.
                    det = sxx * sqq - sxq * sxq

                    If det > tolerance Then
                        slope = (sqq * sxy - sxq * sqy) / det
                        curvature = (sxx * sqy - sxq * sxy) / det
                        ' The fit went through the weighted means, so the intercept follows as
                        ' mean y - slope * mean x - curvature * mean x^2.
                        intercept = meanY - slope * meanX - curvature * meanX2
                    ElseIf sxx > tolerance Then
                        curvature = 0.0
                        If Math.Abs(sxx) > tolerance Then
                            slope = sxy / sxx
                            intercept = meanY - slope * meanX
                        Else
                            intercept = meanY
                            slope = 0.0
                        End If
                    Else
                        intercept = meanY
                        slope = 0.0
                        curvature = 0.0
                    End If
                Else
                    ' Negligible total weight, for example every neighbour weighted 0, gives an
                    ' all-zero model, and EvaluateFit then returns 0 at that target.
                    intercept = 0.0
                    slope = 0.0
                    curvature = 0.0
                End If
            Else
                ' linear model
                curvature = 0.0
                meanX = 0.0
                meanY = 0.0
                sumW = 0.0

                For k = 1 To n
                    idx = order(k)
                    w = weights(k)
                    xi = xData(idx)
                    yi = yData(idx)
                    meanX = meanX + w * xi
                    meanY = meanY + w * yi
                    sumW = sumW + w
                Next k

                If sumW > tolerance Then
                    meanY = meanY / sumW
                    meanX = meanX / sumW

                    sxx = 0.0
                    sxy = 0.0

                    For k = 1 To n
                        idx = order(k)
                        w = weights(k)
                        xi = xData(idx) - meanX
                        yi = yData(idx) - meanY
                        wx = w * xi
                        sxx = sxx + wx * xi
                        sxy = sxy + wx * yi
                    Next k

                    ' All points at one weighted x leave no slope to estimate, so the model
                    ' becomes a horizontal line at the weighted mean of y.
                    If sxx > tolerance Then
                        slope = sxy / sxx
                        intercept = meanY - slope * meanX
                    Else
                        intercept = meanY
                        slope = 0.0
                    End If
                Else
                    intercept = 0.0
                    slope = 0.0
                End If
            End If
        End Sub

        ''' <summary>
        ''' Samples a local-regression curve for plotting. It sets the neighbourhood size from
        ''' fit.SpanFraction, evaluates EvaluateFit at NumOutput evenly spaced x from XMin to XMax,
        ''' and keeps only the x values where the fit succeeded. xOut and yOut are resized to
        ''' NumOutput, and any unused tail repeats the last good point, so the arrays are always
        ''' full length.
        ''' </summary>
        Public Sub BuildFitSamples(ByVal fit As ChartHelpers.FitContext, ByVal xData() As Double, ByVal yData() As Double, ByRef xOut() As Double, ByRef yOut() As Double, ByRef count As Integer)
            ' number of neighbours from the span
            fit.NumNeighbors = CInt(Int(Math.Round(fit.SpanFraction * fit.NumPoints, 9)) + 1)
            ' Example span 0.3 with 20 points gives Int(6) + 1 = 7 neighbours, kept between 3 and
            ' NumPoints. The product is rounded first: 0.29 x 100 comes out 28.999999999999996.
            If fit.NumNeighbors < 3 Then fit.NumNeighbors = 3
            If fit.NumNeighbors > fit.NumPoints Then fit.NumNeighbors = fit.NumPoints

            count = 0
            ' At least two outputs are needed so the step below divides by a count of at least 1.
            If fit.NumOutput < 2 Then fit.NumOutput = 2
            ReDim xOut(fit.NumOutput), yOut(fit.NumOutput)
            If fit.NumOutput < 2 Then fit.NumOutput = 2

            ' generate data
            Dim valid As Integer
            Dim stepSize As Double
            Dim xHigh As Double = fit.XMax
            Dim xLow As Double = fit.XMin
            Dim fitted As Double
            Dim k As Integer
            Dim m As Integer

            ' Example: XMin 0, XMax 10 and NumOutput 5 give a step of 2.5 and targets 0, 2.5, 5,
            ' 7.5, 10. The first and last targets are set directly rather than stepped to, so
            ' summed rounding cannot move the ends.
            stepSize = (xHigh - xLow) / (fit.NumOutput - 1)
            valid = 0
            For k = 1 To fit.NumOutput
                If k = 1 Then
                    fit.XValue = xLow
                ElseIf k = fit.NumOutput Then
                    fit.XValue = xHigh
                Else
                    fit.XValue = fit.XValue + stepSize
                End If

                ' EvaluateFit reads the target from fit.XValue, so that field must be set before
                ' this call.
                fitted = EvaluateFit(fit, xData, yData)
                ' Failed targets are skipped rather than stored, so the good points are packed at
                ' the front of xOut and yOut in x order.
                If fitted <> AppGlobals.MinDoubleLimit Then
                    valid = valid + 1
                    xOut(valid) = fit.XValue
                    yOut(valid) = fitted
                End If
            Next k

            ' fill the remaining entries with the last computed point
            If valid < fit.NumOutput Then
                For m = valid + 1 To fit.NumOutput
                    xOut(m) = xOut(valid)
                    yOut(m) = yOut(valid)
                Next m
            End If
        End Sub

        ''' <summary>
        ''' Sorts the points by x and smooths y in three stages: two passes of running trimmed means
        ''' through ComputeMovingStats, then a 1-2-1 filter. xOut receives the sorted x and yOut the
        ''' smoothed y, both sized n. errorCode is set to 1 when there are too few points for the
        ''' window.
        ''' </summary>
        Public Sub SmoothSeries(ByRef n As Integer, ByRef span As Integer, ByVal xData() As Double, ByVal yData() As Double, ByRef xOut() As Double, ByRef yOut() As Double, ByRef errorCode As Integer)
            Dim order() As Integer
            Dim smoothed() As Double
            Dim windowSize As Integer
            Dim k As Integer

            ' number of points in the smoothing window
            windowSize = span
            ' Large spans are scaled down by 10000: span 25000 gives Int(2.5) = 2.
            While windowSize > 10000
                windowSize = CInt(Int(span / 10000))
            End While
            ' The window is at least 2 points, so at least 3 points are needed below.
            If windowSize < 2 Then
                windowSize = 2
            End If

            ' At least one point more than the window is required: span 5 needs 6 points.
            If n < windowSize + 1 Then
                ' not enough points
                errorCode = 1
                Exit Sub
            End If

            ReDim xOut(n), yOut(n), order(n), smoothed(n)

            ' sort data into ascending order
            Call SortRoutines.ArgSortDoubles(n, xData, order)

            ' Both buffers get the sorted y, so yOut can serve as the input of the first pass.
            For k = 1 To n
                xOut(k) = xData(order(k))
                smoothed(k) = yData(order(k))
                yOut(k) = smoothed(k)
            Next k

            ' Input and output are separate arrays because each window reads neighbours on both
            ' sides; smoothing in place would feed values already smoothed in this pass into later
            ' windows. Copying the result back gives the next pass a clean input.
            ComputeMovingStats(n, windowSize, yOut, smoothed)

            For k = 1 To n
                yOut(k) = smoothed(k)
            Next k

            ComputeMovingStats(n, windowSize, yOut, smoothed)

            For k = 1 To n
                yOut(k) = smoothed(k)
            Next k

            ' final pass with a 1-2-1 filter
            For k = 2 To n - 1
                yOut(k) = 0.25 * smoothed(k - 1) + 0.5 * smoothed(k) _
                + 0.25 * smoothed(k + 1)
            Next k
        End Sub

        ''' <summary>
        ''' For each k, stores the mean of values(lo..hi) without its smallest and largest entries,
        ''' which for three points is their median. The window starts as points 1 to 3, grows by one
        ''' point per step up to span, and shrinks near the end. Example with n = 6 and span 3:
        ''' results 1 and 2 are the median of points 1 to 3, results 3 to 5 are the medians of
        ''' points k-1 to k+1, and result 6 is the mean of points 5 and 6.
        ''' </summary>
        Public Sub ComputeMovingStats(ByVal n As Integer, ByVal span As Integer, ByRef values() As Double, ByRef result() As Double)
            Dim lo As Integer
            Dim width As Integer
            Dim hi As Integer
            Dim count As Integer
            Dim windowSize As Integer
            Dim total As Double
            Dim value As Double
            Dim highest As Double
            Dim lowest As Double
            Dim k As Integer
            Dim m As Integer

            ' start out with a window of three points
            lo = 1
            windowSize = 3
            hi = windowSize

            For k = 1 To n
                total = 0.0
                ' The extremes start at a very large value and at AppGlobals.MinDoubleLimit, so
                ' the first value read replaces both.
                lowest = 1.7E+308
                highest = AppGlobals.MinDoubleLimit
                count = 0

                For m = lo To hi
                    count = count + 1
                    value = values(m)
                    total = total + value
                    If lowest > value Then lowest = value
                    If highest < value Then highest = value
                Next m

                width = hi - lo + 1

                ' trimmed mean of the points in the window
                If width > 2 Then
                    ' Exactly one minimum and one maximum are dropped even when they repeat; count
                    ' equals width here, so 4, 1, 9 gives (14 - 1 - 9) / 1 = 4.
                    result(k) = (total - lowest - highest) / (count - 2)
                ElseIf width = 2 Then
                    result(k) = total / 2.0
                Else
                    result(k) = total
                End If

                ' adjust the window size
                If hi >= n Then
                    windowSize = windowSize - 1
                    If windowSize < 1 Then windowSize = 1
                Else
                    If windowSize < span Then windowSize = windowSize + 1
                End If

                ' move the window
                If lo + (windowSize - 1) / 2 <= k Then lo = lo + 1
                ' lo moves on when the window, moved on, is centred at or before the next point,
                ' so each point's window is centred on it once it can be; early points use a
                ' window reaching to their right.
                hi = lo + windowSize - 1
                ' The window is clipped at n, and windowSize is reset to the width actually kept
                ' so the next growth step starts from it.
                If hi > n Then hi = n
                windowSize = hi - lo + 1
            Next k
        End Sub

        ''' <summary>
        ''' Mode 1 or less passes linear bounds through ComputeNiceScale. Any other mode returns
        ''' logarithmic bounds as base-10 exponents, not values: lower is log10(low) rounded down
        ''' and upper is log10(high) rounded up. Example: low 0.03 and high 450 give logs -1.52 and
        ''' 2.65, so lower -2 and upper 3.
        ''' </summary>
        Public Sub ComputeAxisRange(ByVal low As Double, ByVal high As Double, ByRef lower As Double, ByRef upper As Double, ByVal mode As Integer)
            Dim bound As Integer
            Dim highLog As Double
            Dim lowLog As Double

            ' missing values give a default range
            If (Math.Abs(low) = Math.Abs(AppGlobals.MinDoubleLimit)) Or (Math.Abs(high) = Math.Abs(AppGlobals.MinDoubleLimit)) Then
                lower = 0.0
                upper = 1.0
                Exit Sub
            End If

            If mode <= 1 Then
                ComputeNiceScale(low, high, lower, upper)
                Exit Sub
            End If

            ' logarithmic bounds
            If high > 0.0 Then
                highLog = SpecialFunctions.SafeLog10(high)
                If low > 0.0 Then
                    lowLog = SpecialFunctions.SafeLog10(low)
                Else
                    ' With a positive high but no positive low, the low end is five decades below
                    ' the top when high is at most 1 and 10^0 otherwise; with no positive high the
                    ' exponents are -5 and 0.
                    If highLog <= 0.0 Then
                        lowLog = highLog - 5.0
                    Else
                        lowLog = 0.0
                    End If
                End If
            Else
                highLog = 0.0
                lowLog = -5.0
            End If

            ' Int rounds down in both nonzero branches, so -1.52 gives -2 and 2.3 gives 2.
            If lowLog < 0.0 Then
                bound = CInt(Int(lowLog))
            ElseIf lowLog = 0.0 Then
                bound = 0
            Else
                bound = CInt(Int(lowLog))
            End If
            lower = bound

            ' Both nonzero branches round up: Fix truncates -2.3 to -2, and Abs(Int(-2.65)) turns
            ' -3 into 3.
            If highLog < 0.0 Then
                bound = CInt(Fix(highLog))
            ElseIf highLog = 0.0 Then
                bound = 0
            Else
                bound = CInt(Math.Abs(Int(-highLog)))
            End If
            upper = bound
        End Sub

        ''' <summary>
        ''' Copies the axis's nice data bounds into the reference numbers and derives their span, so
        ''' Range is InMax - InMin.
        ''' </summary>
        Public Sub ApplyReferenceRange(ByRef refNumbers As Charting2.MetaRefNumbersType, ByRef axis As Charting2.AxisParmsType)
            refNumbers.InMax = axis.Ref.DataMaxNice
            refNumbers.InMin = axis.Ref.DataMinNice
            refNumbers.Range = refNumbers.InMax - refNumbers.InMin
        End Sub

        ''' <summary>
        ''' Widens the range to whole multiples of a step of 1, 2 or 5 times a power of ten, aiming
        ''' at about seven intervals. Example: 3 and 47 give range 44 and spacing 6.29, power 0,
        ''' distances to 1, 2 and 5 of 5.29, 4.29 and 1.29, so the step is 5. The counts are
        ''' Int(0.6) = 0 and a rounded-up 9.4 = 10, which ScaleByPowerOfTen turns into the bounds
        ''' with multiplier 5 and power 0.
        ''' </summary>
        Public Sub ComputeNiceScale(ByVal low As Double, ByVal high As Double, ByRef lower As Double, ByRef upper As Double)
            Dim multiplier As Integer
            Dim spacing As Double
            Dim range As Double
            Dim diff1 As Double
            Dim diff2 As Double
            Dim diff5 As Double
            Dim highCount As Long
            Dim lowCount As Long
            Dim power As Integer
            Dim tickStep As Double
            Dim step2 As Double
            Dim step5 As Double
            Dim digits As Integer
            Dim inUnitRange As Boolean = False

            ' missing values give a default range
            If (Math.Abs(low) = Math.Abs(AppGlobals.MinDoubleLimit)) Or (Math.Abs(high) = Math.Abs(AppGlobals.MinDoubleLimit)) Then
                lower = 0.0
                upper = 1.0
                Exit Sub
            End If

            ' A single value inside 0..1 becomes the range 0..1; any other single value v becomes
            ' v - 1 .. v + 1.
            If low = high Then
                If low >= 0.0 And low <= 1.0 Then
                    If high >= 0.0 And high <= 1.0 Then
                        inUnitRange = True
                    End If
                End If

                If inUnitRange Then
                    lower = 0.0
                    upper = 1.0
                Else
                    lower = low - 1.0
                    upper = low + 1.0
                End If
            Else
                If low > 0.0 Then
                    lower = low
                ElseIf low < 0.0 Then
                    lower = low
                Else
                    lower = 0.0
                End If

                If high > 0.0 Then
                    upper = high
                ElseIf high < 0.0 Then
                    upper = high
                Else
                    upper = 0.0
                End If
            End If

            ' widen a range of zero length
            If upper = lower Then
                If upper = 0.0 Then
                    upper = 0.5
                    lower = -0.5
                Else
                    upper = 1.01 * lower
                    lower = 0.99 * lower
                End If
            End If

            ' swap if bounds are misaligned
            If upper < lower Then SpecialFunctions.SwapDoubleValues(lower, upper)

            ' default to range divided by 7
            range = upper - lower
            ' Ranges of 1e-4 or less get a small constant added to the spacing, so it stays
            ' clearly above zero and its logarithm stays finite.
            If range > 0.0001 Then
                spacing = range / 7
            ElseIf range > 0.000001 Then
                spacing = 0.0000001 + range / 7
            Else
                spacing = 0.00000001 + range / 7
            End If

            ' nice spacing is one of 1, 2 or 5 times a power of ten
            power = CInt(Int(99 + SpecialFunctions.SafeLog10(spacing)) - 99)

            multiplier = 1
            tickStep = Math.Pow(10, power)
            step2 = 2 * tickStep
            step5 = 5 * tickStep

            ' The distances are taken in steps and rounded, so that a tie stays a tie: spacing
            ' 1.5000000000000002 (10.5 / 7) is as near 1 as 2.
            diff1 = Math.Round(Math.Abs(spacing - tickStep) / tickStep, 9)
            diff2 = Math.Round(Math.Abs(spacing - step2) / tickStep, 9)
            diff5 = Math.Round(Math.Abs(spacing - step5) / tickStep, 9)

            ' Comparisons are strict, so a tie keeps the smaller multiplier, and 5 is chosen only
            ' when it is nearer than both 1 and 2.
            If diff2 < diff1 Then
                tickStep = step2
                multiplier = 2
            End If

            If diff5 < diff2 And diff5 < diff1 Then
                tickStep = step5
                multiplier = 5
            End If

            If lower < -1.0E+300 Then
                lower = -1.0E+300
            End If

            ' The quotients are rounded first: 4.1 / 0.01 comes out 409.99999999999994.
            lowCount = CLng(Int(99 + Math.Round(lower / tickStep, 9)) - 99)
            ' 99 - Int(99 - x) rounds x up, so the bound never falls below the data maximum: 9.4
            ' gives 99 - 89 = 10, while exactly 9 stays 9.
            highCount = CLng(99 - Int(99 - Math.Round(upper / tickStep, 9)))

            lower = PlotHelpers2.ScaleByPowerOfTen(lowCount, multiplier, power)
            upper = PlotHelpers2.ScaleByPowerOfTen(highCount, multiplier, power)

            ' round off representation noise for negative powers
            If power < 0 Then
                digits = 0 - power + 4
                lower = SpecialFunctions.RoundToDecimals(lower, digits)
                digits = 0 - power + 4
                upper = SpecialFunctions.RoundToDecimals(upper, digits)
            End If
            range = 0.0
        End Sub

        ''' <summary>
        ''' Same as ComputeAxisRange with the logarithm base set to divisions + 2, so 8 divisions
        ''' give base 10, and the bounds are whole exponents of that base.
        ''' </summary>
        Public Sub ComputeAxisRangeByDivisions(ByVal low As Double, ByVal high As Double, ByRef lower As Double, ByRef upper As Double, ByVal mode As Integer, ByVal divisions As Integer)
            Dim bound As Integer
            Dim highLog As Double
            Dim lowLog As Double
            Dim logBase As Double

            ' missing values give a default range
            If (Math.Abs(low) = Math.Abs(AppGlobals.MinDoubleLimit)) Or (Math.Abs(high) = Math.Abs(AppGlobals.MinDoubleLimit)) Then
                lower = 0.0
                upper = 1.0
                Exit Sub
            End If

            If mode <= 1 Then
                ComputeNiceScale(low, high, lower, upper)
                Exit Sub
            End If

            logBase = divisions + 2
            If high > 0.0 Then
                ' IntegerLogBase gives a power of the base, such as 1000 (log 2.9999999999999996),
                ' its whole exponent.
                highLog = SpecialFunctions.IntegerLogBase(high, logBase)
                If low > 0.0 Then
                    lowLog = SpecialFunctions.IntegerLogBase(low, logBase)
                Else
                    If highLog <= 0.0 Then
                        lowLog = highLog - 5.0
                    Else
                        lowLog = 0
                    End If
                End If
            Else
                highLog = 0.0
                lowLog = -5.0
            End If

            If lowLog < 0.0 Then
                bound = CInt(Int(lowLog))
            ElseIf lowLog = 0.0 Then
                bound = 0
            Else
                bound = CInt(Int(lowLog))
            End If
            lower = bound

            If highLog < 0.0 Then
                bound = CInt(Fix(highLog))
            ElseIf highLog = 0.0 Then
                bound = 0
            Else
                bound = CInt(Math.Abs(Int(-highLog)))
            End If
            upper = bound
        End Sub

        ''' <summary>
        ''' Builds a numeric display pattern 13 characters wide. decimals 0 picks the number of
        ''' decimal places from the size of value; any other decimals gives decimals - 1 places, and
        ''' a result below 0 selects the scientific-notation branch. Fixed patterns are '#' padding,
        ''' a string from StringTable5 and one '0' per decimal place; extraDigit -1 picks resource
        ''' 88037 instead of 321928.
        ''' </summary>
        Public Function BuildNumberFormat(ByVal value As Double, ByVal decimals As Integer, ByVal extraDigit As Integer) As String
            Dim places As Integer
            Dim width As Integer = 13
            Dim pattern As String

            ' choose the number of decimal places from the size of the value
            Select Case decimals
                Case 0
                    value = Math.Abs(value)

                    ' Example: 7.3 is above 5 and gets 2 places, 5 itself gets 3, and 0.02 gets 5.
                    ' A magnitude below 0.0000001, zero included, matches no branch and keeps
                    ' places at 0.
                    If value >= 20 Then
                        places = 0
                    ElseIf value >= 10 Then
                        places = 1
                    ElseIf value > 5 Then
                        places = 2
                    ElseIf value >= 1 Then
                        places = 3
                    ElseIf value >= 0.1 Then
                        places = 4
                    ElseIf value >= 0.01 Then
                        places = 5
                    ElseIf value >= 0.001 Then
                        places = 6
                    ElseIf value >= 0.0001 Then
                        places = 7
                    ElseIf value >= 0.00001 Then
                        places = 8
                    ElseIf value >= 0.000001 Then
                        places = 9
                    ElseIf value >= 0.0000001 Then
                        places = 10
                    End If

                Case Else
                    places = decimals - 1
            End Select

            If places >= 0 Then
                Select Case places
                    Case 0
                        If width <= 1 Then
                            pattern = StringTable5.GetResourceId(1949)
                        Else
                            ' With no decimals the pattern is twelve '#' followed by resource
                            ' 1949.
                            pattern = New String("#"c, width - 1) + StringTable5.GetResourceId(1949)
                        End If
                    Case Else
                        ' With the width fixed at 13 this holds only from 12 places up: exactly 12
                        ' gives resource 136506 and twelve zeros, more gives thirteen '#'.
                        If places + 1 >= width Then
                            If places + 1 = width Then
                                pattern = StringTable5.GetResourceId(136506) + New String("0"c, places)
                            Else
                                pattern = New String("#"c, width)
                            End If
                        Else
                            If extraDigit = -1 Then
                                ' Example: 3 places give 13 - 3 - 2 = 8 '#', then the resource
                                ' string, then "000".
                                pattern = New String("#"c, width - places - 2) + StringTable5.GetResourceId(88037)
                            Else
                                pattern = New String("#"c, width - places - 2) + StringTable5.GetResourceId(321928)
                            End If
                            pattern = pattern + New String("0"c, places)
                        End If
                End Select
            Else
                ' scientific notation format
                pattern = StringTable5.GetResourceId(321933)
                pattern = StringTable5.GetResourceId(321954)
                pattern = StringTable5.GetResourceId(321975)
            End If
            BuildNumberFormat = pattern
        End Function

        ''' <summary>
        ''' Same layout as BuildNumberFormat, but the caller supplies the places and width directly
        ''' and extraDigit is a Boolean, with True picking resource 88037. Example: 2 places and
        ''' width 10 give six '#', the resource string and "00". A negative places value goes to the
        ''' scientific-notation branch.
        ''' </summary>
        Public Function BuildDigitPattern(ByVal places As Integer, ByVal width As Integer, ByVal extraDigit As Boolean) As String
            Dim pattern As String

            If places >= 0 Then
                If places = 0 Then
                    If width <= 1 Then
                        pattern = StringTable5.GetResourceId(1949)
                    Else
                        pattern = New String("#"c, width - 1) + StringTable5.GetResourceId(1949)
                    End If
                ElseIf places + 1 >= width Then
                    If places + 1 = width Then
                        pattern = StringTable5.GetResourceId(136506) + New String("0"c, places)
                    Else
                        pattern = New String("#"c, width)
                    End If
                Else
                    If extraDigit Then
                        pattern = New String("#"c, width - places - 2) + StringTable5.GetResourceId(88037)
                    Else
                        pattern = New String("#"c, width - places - 2) + StringTable5.GetResourceId(321928)
                    End If
                    pattern = pattern + New String("0"c, places)
                End If
            Else
                ' scientific notation format
                pattern = StringTable5.GetResourceId(321933)
                pattern = StringTable5.GetResourceId(321954)
                pattern = StringTable5.GetResourceId(321975)
            End If
            Dim result As String = pattern
            pattern = ""
            BuildDigitPattern = result
        End Function

        ''' <summary>
        ''' coeffs(1..n-1) must hold the secants between consecutive points of xData(1..n). The
        ''' loops turn them in place into divided differences, leaving coeffs(k) as the difference
        ''' over points k to n. The Newton-form evaluation then returns in result the derivative, at
        ''' xData(n), of the polynomial through the n points. Example with three points: f[x2,x3] +
        ''' f[x1,x2,x3]*(x3 - x2). Fewer than three points give errorCode -1 and result 0.
        ''' </summary>
        Public Sub ComputeLeastSquares(ByRef n As Integer, ByRef xData() As Double, ByRef coeffs() As Double, ByRef errorCode As Integer, ByRef result As Double)
            Dim k As Object
            Dim level As Integer

            If n < 3 Then
                errorCode = -1
                result = 0.0
                Exit Sub
            End If

            ' divided differences
            For level = 2 To n - 1
                For k = 1 To n - level
                    coeffs(k) = (coeffs(k + 1) - coeffs(k)) / (xData(k + level) - xData(k))
                Next k
            Next level

            result = coeffs(1)

            For k = 2 To n - 1
                result = coeffs(k) + result * (xData(n) - xData(k))
            Next k

            errorCode = 0
        End Sub

        ''' <summary>
        ''' Passes its arguments to ComputeSpline in that routine's order, with workIndex moved; the
        ''' knots are the arrays whose slopes RunSolver produced.
        ''' </summary>
        Public Sub RunSmoothingPass(ByRef workIndex As Integer, ByRef knotCount As Integer, ByRef knots() As Double, ByRef knotValues() As Double, ByRef knotSlopes() As Double, ByRef pointCount As Integer, ByRef xPoints() As Double, ByRef yPoints() As Double, ByRef slopePoints() As Double, ByRef errorCode As Integer)
            ComputeSpline(knotCount, knots, knotValues, knotSlopes, workIndex, pointCount, xPoints, yPoints, slopePoints, errorCode)
        End Sub

        ''' <summary>
        ''' Only method 2 computes slopes, by SolveBandedSystem with end condition 0 at both ends.
        ''' For any other method, slopes and errorCode are left as they came in.
        ''' </summary>
        Public Sub RunSolver(ByRef n As Integer, ByRef xData() As Double, ByRef yData() As Double, ByRef slopes() As Double, ByRef method As Integer, ByRef workSize As Integer, ByRef workIndex As Integer, ByRef errorCode As Integer)
            Dim endConditions(2) As Integer
            Dim endValues(2) As Double

            endConditions(1) = 0
            endConditions(2) = 0

            If method = 2 Then
                Call SolveBandedSystem(endConditions, endValues, n, xData, yData, slopes, workIndex, workSize, errorCode)
            End If
        End Sub

        ''' <summary>
        ''' Evaluates the piecewise cubic given by knots, knotValues and knotSlopes at the points in
        ''' xPoints, expected to be in rising order. It takes them in runs, one per knot interval,
        ''' and passes each run to ComputeCubicCoefficients. Points before the first knot or past
        ''' the last are extrapolated from the end intervals, and their number is added to
        ''' errorCode. errorCode is -5 when a run cannot be placed or the cubic routine fails.
        ''' </summary>
        Public Sub ComputeSpline(ByRef knotCount As Integer, ByRef knots() As Double, ByRef knotValues() As Double, ByRef knotSlopes() As Double, ByRef workIndex As Integer, ByRef pointCount As Integer, ByRef xPoints() As Double, ByRef yPoints() As Double, ByRef slopePoints() As Double, ByRef errorCode As Integer)
            Dim status As Integer
            Dim k As Integer
            Dim segment As Integer
            Dim idx As Integer
            Dim first As Integer
            Dim outside(2) As Integer
            Dim count As Integer
            Dim found As Boolean

            errorCode = 0
            first = 1
            segment = 2
            Do
                If first > pointCount Then Exit Sub

                ' find the first point at or beyond the end of the current interval
                found = False
                ' The run for interval segment-1 .. segment ends just before the first point at or
                ' past knots(segment).
                For idx = first To pointCount
                    If xPoints(idx) >= knots(segment) Then
                        found = True
                        Exit For
                    End If
                Next idx
                ' If no point reaches the knot, or this is the last interval, the run takes every
                ' remaining point, so points beyond the last knot are extrapolated from the last
                ' cubic.
                If Not found Then
                    idx = pointCount + 1
                ElseIf segment = knotCount Then
                    idx = pointCount + 1
                End If

                count = idx - first
                If count <> 0 Then
                    ComputeCubicCoefficients(knots(segment - 1), knots(segment), knotValues(segment - 1), knotValues(segment), knotSlopes(segment - 1), knotSlopes(segment), count, first, xPoints, yPoints, slopePoints, outside, status)
                    If status < 0 Then
                        errorCode = -5
                        Exit Sub
                    End If

                    ' Points to the right are allowed only in the last interval, where they are
                    ' counted as extrapolated; anywhere else the run search has failed and the
                    ' routine stops with -5.
                    If outside(2) <> 0 Then
                        If segment < knotCount Then
                            errorCode = -5
                            Exit Sub
                        End If
                        errorCode = errorCode + outside(2)
                    End If

                    ' In the first interval, points to the left are counted as extrapolated.
                    ' Elsewhere they mean x went backwards: the run is restarted at the first such
                    ' point, whose values, already written, are overwritten from the right
                    ' interval.
                    If outside(1) <> 0 Then
                        If segment <= 2 Then
                            errorCode = errorCode + outside(1)
                        Else
                            ' points lie left of the interval: step back to the matching knot
                            found = False
                            For k = first To idx - 1
                                If xPoints(k) < knots(segment - 1) Then
                                    found = True
                                    Exit For
                                End If
                            Next k
                            If Not found Then
                                errorCode = -5
                                Exit Sub
                            End If

                            idx = k
                            ' k ends at the first knot above that point; segment is set to k - 1
                            ' so the increment at the bottom of the loop lands on interval k-1 ..
                            ' k. Example: knots 0, 1, 2, 3 and point 0.5 stop at k = 2, give
                            ' segment 1 and then segment 2, the interval 0..1.
                            For k = 1 To segment - 1
                                If xPoints(idx) < knots(k) Then Exit For
                            Next k

                            If k - 1 > 1 Then
                                segment = k - 1
                            Else
                                segment = 1
                            End If
                        End If
                    End If

                    ' The next run starts where this one ended, or at the restart point found
                    ' above.
                    first = idx
                End If

                segment = segment + 1
            Loop While segment <= knotCount
        End Sub

        ''' <summary>
        ''' Solves for the slopes at the knots of an interpolating cubic spline with continuous
        ''' second derivative, using a tridiagonal system handled by forward elimination and back
        ''' substitution in place. steps(k) holds x(k) - x(k-1), and diag(k) holds the secant (y(k)
        ''' - y(k-1)) / steps(k) until it is overwritten by the pivot of row k. End conditions: 0
        ''' uses equations built from the first or last three knots, 1 takes endValues as the end
        ''' slope, 2 takes it as the end second derivative, and a larger number k sets the end slope
        ''' from the polynomial through the k end points. Errors are -3 for x not strictly
        ''' increasing, -9 for a failed end fit and -8 for a zero pivot.
        ''' </summary>
        Public Sub SolveBandedSystem(ByRef endConditions() As Integer, ByRef endValues() As Double, ByRef n As Integer, ByRef xData() As Double, ByRef yData() As Double, ByRef slopes() As Double, ByRef workIndex As Integer, ByRef workSize As Integer, ByRef errorCode As Integer)
            Dim fitValue As Double
            Dim factor As Double
            Dim leftCondition As Integer
            Dim rightCondition As Integer
            Dim idx As Integer
            Dim k As Integer
            Dim last As Integer
            Dim steps(workSize) As Object
            Dim diag(workSize) As Object
            Dim fitSlopes(3) As Double
            Dim fitX(4) As Double

            ' x must be strictly increasing
            For k = 2 To n
                If xData(k) <= xData(k - 1) Then
                    errorCode = -3
                    Exit Sub
                End If
            Next k

            leftCondition = endConditions(1)
            rightCondition = endConditions(2)
            errorCode = 0

            ' interval widths and divided differences
            For k = 2 To n
                steps(k) = xData(k) - xData(k - 1)
                diag(k) = (yData(k) - yData(k - 1)) / steps(k)
            Next k

            ' A condition asking for more points than exist falls back to condition 0.
            If leftCondition > n Then leftCondition = 0
            If rightCondition > n Then rightCondition = 0

            ' left end condition
            If leftCondition = 1 Or leftCondition = 2 Then
                ' Condition 1 stores the slope itself. Condition 2 parks the second derivative in
                ' slopes(1) until the first equation uses it.
                slopes(1) = endValues(1)
            ElseIf leftCondition > 2 Then
                ' The first points are handed over in reverse order, so the derivative comes out
                ' at xData(1), which is fitX's last entry; fitSlopes(k) is the secant between
                ' fitX(k) and fitX(k+1).
                For k = 1 To leftCondition
                    idx = leftCondition - k + 1
                    fitX(k) = xData(idx)
                    If k < leftCondition Then
                        fitSlopes(k) = diag(idx)
                    End If
                Next k
                ComputeLeastSquares(leftCondition, fitX, fitSlopes, errorCode, fitValue)
                slopes(1) = fitValue
                If errorCode <> 0 Then
                    errorCode = -9
                    Exit Sub
                End If
                ' Once the end slope is known, the end is handled as if a slope had been given.
                leftCondition = 1
            End If

            ' right end condition
            If rightCondition = 1 Or rightCondition = 2 Then
                slopes(n) = endValues(2)
            ElseIf rightCondition > 2 Then
                ' Here the abscissas run forward, so the polynomial's derivative is taken at
                ' xData(n).
                For k = 1 To rightCondition
                    idx = n - rightCondition + k
                    fitX(k) = xData(idx)
                    If k < rightCondition Then
                        fitSlopes(k) = diag(idx + 1)
                    End If
                Next k
                ComputeLeastSquares(rightCondition, fitX, fitSlopes, errorCode, fitValue)
                slopes(n) = fitValue
                If errorCode <> 0 Then
                    errorCode = -9
                    Exit Sub
                End If
                rightCondition = 1
            End If

            ' first equation
            If leftCondition = 0 Then
                ' With only two knots the first row reads s1 + s2 = 2 * secant, which leaves the
                ' straight line as the solution.
                If n = 2 Then
                    diag(1) = 1
                    steps(1) = 1
                    slopes(1) = 2 * diag(2)
                Else
                    diag(1) = steps(3)
                    steps(1) = steps(2) + steps(3)
                    slopes(1) = ((steps(2) + 2 * steps(1)) * diag(2) * steps(3) + steps(2) * steps(2) * diag(3)) / steps(1)
                End If
            ElseIf leftCondition = 1 Then
                ' Row 1 becomes 1 * s1 + 0 * s2 = the given slope, so back substitution returns it
                ' unchanged.
                diag(1) = 1
                steps(1) = 0
            Else
                diag(1) = 2
                steps(1) = 1
                ' Second-derivative end: 2*s1 + s2 = 3*secant - steps(2)*M/2, where M is the value
                ' parked in slopes(1).
                slopes(1) = 3 * diag(2) - 0.5 * steps(2) * slopes(1)
            End If

            ' forward elimination
            last = n - 1
            If last > 1 Then
                For k = 2 To last
                    If diag(k - 1) = 0 Then
                        errorCode = -8
                        Exit Sub
                    End If
                    ' Row k reads steps(k+1)*s(k-1) + 2*(steps(k) + steps(k+1))*s(k) +
                    ' steps(k)*s(k+1) = 3*(steps(k)*secant(k+1) + steps(k+1)*secant(k)), and
                    ' factor removes its first term using the pivot row above.
                    factor = -steps(k + 1) / diag(k - 1)
                    ' This line must run before the next: it reads diag(k) as the secant before
                    ' the next line overwrites it with row k's pivot, while diag(k+1) still holds
                    ' a secant because row k+1 is not reached yet.
                    slopes(k) = factor * slopes(k - 1) + 3 * (steps(k) * diag(k + 1) + steps(k + 1) * diag(k))
                    diag(k) = factor * steps(k - 1) + 2 * (steps(k) + steps(k + 1))
                Next k
            End If

            ' last equation
            If rightCondition <> 1 Then
                ' Two knots with condition 0 at both ends: s2 becomes the secant, and back
                ' substitution gives s1 = (2*secant - secant) / 1, the same value. Knots (0,0) and
                ' (1,2) give slope 2 at both ends.
                If rightCondition = 0 And n = 2 And leftCondition = 0 Then
                    slopes(2) = diag(2)
                Else
                    If rightCondition = 0 Then
                        ' And binds tighter than Or, so this holds for two knots with any left
                        ' condition, or for three knots when the left condition is 0.
                        If n = 2 Or n = 3 And leftCondition = 0 Then
                            slopes(n) = 2 * diag(n)
                            diag(n) = 1
                            If diag(n - 1) = 0 Then
                                errorCode = -8
                                Exit Sub
                            End If
                            factor = -1 / diag(n - 1)
                        Else
                            factor = steps(n - 1) + steps(n)
                            ' diag(n-1) already holds a pivot at this point, so the secant of the
                            ' interval before the last is recomputed from yData.
                            slopes(n) = ((steps(n) + 2.0 * factor) * diag(n) * steps(n - 1) + steps(n) ^ 2 * (yData(n - 1) - yData(n - 2)) / steps(n - 1)) / factor
                            If diag(n - 1) = 0 Then
                                errorCode = -8
                                Exit Sub
                            End If
                            factor = -factor / diag(n - 1)
                            diag(n) = steps(n - 1)
                        End If
                    Else
                        ' Second-derivative end on the right: s(n-1) + 2*s(n) = 3*secant +
                        ' steps(n)*M/2, with M parked in slopes(n).
                        slopes(n) = 3 * diag(n) + 0.5 * steps(n) * slopes(n)
                        diag(n) = 2
                        If diag(n - 1) = 0 Then
                            errorCode = -8
                            Exit Sub
                        End If
                        factor = -1 / diag(n - 1)
                    End If

                    ' Eliminates the last row's sub-diagonal entry with row n-1 and solves for
                    ' s(n) directly, so back substitution can start from row n-1.
                    diag(n) = factor * steps(n - 1) + diag(n)
                    If diag(n) = 0 Then
                        errorCode = -8
                        Exit Sub
                    End If
                    slopes(n) = (factor * slopes(n - 1) + slopes(n)) / diag(n)
                End If
            End If

            ' back substitution
            For k = last To 1 Step -1
                If diag(k) = 0 Then
                    errorCode = -8
                    Exit Sub
                End If
                ' Runs from n-1 down to 1, each slope using the one after it; steps(k) still holds
                ' the superdiagonal entry of row k.
                slopes(k) = (slopes(k) - steps(k) * slopes(k + 1)) / diag(k)
            Next k
        End Sub

        ''' <summary>
        ''' Least-squares polynomial of degree lineSpec.Option1, capped at n - 1, that skips any
        ''' point whose x or y equals the sentinel. Means and centred cross-products of x, x^2, ...,
        ''' x^degree and y are gathered in one pass, the normal equations in packed storage are
        ''' solved by elimination, and the intercept comes from the means. The curve is then sampled
        ''' at lineSpec.NumCalcs evenly spaced x from xMin to xMax. errorCode is -1 for fewer than
        ''' three points.
        ''' </summary>
        Public Sub ComputeRegressionCurve(ByRef n As Integer, ByRef lineSpec As Charting2.LineType, ByRef xMin As Double, ByRef xMax As Double, ByRef xData() As Double, ByRef yData() As Double, ByRef xOut() As Double, ByRef yOut() As Double, ByRef errorCode As Integer)
            Dim diagIndex As Integer
            Dim index As Integer
            Dim index2 As Integer
            Dim offIndex As Integer
            Dim pivotIndex As Integer
            Dim lastIndex As Integer

            errorCode = 0
            Dim ratio As Double
            Dim reduced() As Double
            Dim sums() As Double
            Dim coefficients() As Object
            Dim col As Integer
            Dim k As Integer
            Dim startIdx As Integer
            Dim m As Integer
            Dim lastRow As Integer
            Dim p As Integer
            Dim size As Integer
            Dim means() As Double
            Dim count As Integer
            Dim degree As Integer = lineSpec.Option1

            If n < 3 Then
                errorCode = -1
                Exit Sub
            End If

            If degree > n - 1 Then degree = n - 1

            ReDim coefficients(degree)
            size = degree + 1
            ' size(size-1)/2 + size equals size(size+1)/2, the packed count: degree 2 gives size 3
            ' and 6 slots.
            count = CInt(size * (size - 1) / 2 + size)
            ReDim sums(count)
            ReDim means(size)
            ReDim reduced(count)

            Dim term As Double
            Dim scaled As Double
            Dim value As Double
            Dim delta As Double
            Dim stepSize As Double
            Dim powers(size) As Double
            ' powers(0) = 1 seeds the product chain, so powers(k) is x^k, while y sits in slot
            ' size as the last variable. Its cross-products with the powers of x then form the
            ' right-hand side.
            powers(0) = 1
            count = 0
            Dim xv As Double

            ' accumulate means and centred cross products of the valid points
            For p = 1 To n
                If Not (xData(p) = AppGlobals.MinDoubleLimit) And Not (yData(p) = AppGlobals.MinDoubleLimit) Then
                    count = count + 1
                    xv = xData(p)
                    For k = 1 To degree
                        powers(k) = powers(k - 1) * xv
                    Next k
                    powers(size) = yData(p)

                    For k = 1 To size
                        value = powers(k)
                        ' Running co-moment update: each sum grows by (count-1)/count times the
                        ' product of both deviations from the old means. Example with x = 1 then
                        ' 2: delta is 0.5 and the x-x sum becomes 0.5, which is the sum of squared
                        ' deviations of 1 and 2.
                        If count > 1 Then
                            delta = (value - means(k)) / count
                            scaled = (count - 1) * delta
                            For m = k To size
                                TriangularIndex(m, k, index)
                                sums(index) = sums(index) + scaled * (powers(m) - means(m))
                            Next m
                        Else
                            delta = (value - means(k)) / count
                        End If
                        ' means(k) is updated only after row k's sums, and later means only in
                        ' later passes of the outer loop, so every product above uses old means as
                        ' the update requires.
                        means(k) = means(k) + delta
                    Next k
                End If
            Next p

            ' Too few valid points give an all-zero polynomial, and the curve is flat at 0.
            If count < degree Then
                For k = 0 To degree
                    coefficients(k) = 0
                Next k
            Else
                col = size
                TriangularIndex(size, col, lastIndex)

                Dim singular As Boolean = False
                For k = 1 To size
                    col = k
                    TriangularIndex(k, col, index)
                    ' A variable with no spread, in x or in y, stops the solve: the curve becomes
                    ' the constant mean of y.
                    If sums(index) < AppGlobals.MinValue Then
                        For m = 1 To degree
                            coefficients(m) = 0
                        Next m
                        coefficients(0) = means(size)
                        singular = True
                        Exit For
                    End If
                Next k

                If Not singular Then
                    For k = 0 To lastIndex
                        reduced(k) = sums(k)
                    Next k

                    ' eliminate below the diagonal
                    For m = 2 To size
                        lastRow = m - 1
                        For p = 1 To lastRow
                            col = p
                            TriangularIndex(p, col, pivotIndex)
                            ' A pivot at or below AppGlobals.MinValue is zeroed and ratio set to
                            ' 0, so that column is skipped instead of dividing by almost nothing.
                            If reduced(pivotIndex) <= AppGlobals.MinValue Then
                                reduced(pivotIndex) = 0
                                ratio = 0
                            Else
                                TriangularIndex(m, p, offIndex)
                                ratio = reduced(offIndex) / reduced(pivotIndex)
                            End If

                            For k = m To size
                                TriangularIndex(k, m, index)
                                TriangularIndex(k, p, index2)
                                reduced(index) = reduced(index) - reduced(index2) * ratio
                            Next k
                        Next p
                    Next m

                    ' back substitution
                    For k = degree To 1 Step -1
                        col = k
                        TriangularIndex(k, col, diagIndex)
                        coefficients(k) = 0
                        If reduced(diagIndex) <= AppGlobals.MinValue Then
                            reduced(diagIndex) = 0
                        Else
                            TriangularIndex(size, k, index)
                            coefficients(k) = reduced(index) / reduced(diagIndex)
                            If k <> degree Then
                                startIdx = k + 1
                                For m = startIdx To degree
                                    TriangularIndex(m, k, index)
                                    coefficients(k) = coefficients(k) - coefficients(m) * reduced(index) / reduced(diagIndex)
                                Next m
                            End If
                        End If
                    Next k

                    ' intercept
                    coefficients(0) = means(size)
                    For k = 1 To degree
                        Dim args() As Object = New Object() {coefficients(k)}
                        Dim copyBack() As Boolean = New Boolean() {True}
                        ' Late-bound call on Math to a member named by a StringTable5 string, with
                        ' the coefficient as its argument and copy-back allowed; a result below
                        ' AppGlobals.MinValue zeroes the coefficient before it enters the
                        ' intercept.
                        Dim magnitude As Object = NewLateBinding.LateGet(Nothing, GetType(Math), StringTable5.GetResourceId(314095), args, Nothing, Nothing, copyBack)
                        If copyBack(0) Then
                            coefficients(k) = args(0)
                        End If
                        If magnitude < AppGlobals.MinValue Then
                            coefficients(k) = 0
                        End If
                        coefficients(0) = coefficients(0) - means(k) * coefficients(k)
                    Next k

                    ' Shrinks the work arrays once the coefficients are known.
                    ReDim sums(0)
                    ReDim means(0)
                    ReDim reduced(0)
                    ReDim powers(0)
                End If
            End If

            ' evaluate the polynomial over the requested range
            ReDim xOut(lineSpec.NumCalcs)
            ReDim yOut(lineSpec.NumCalcs)
            ' x starts one step below xMin, so the first increment lands on it: xMin 0, xMax 1 and
            ' NumCalcs 5 give 0, 0.25, 0.5, 0.75, 1.
            stepSize = (xMax - xMin) / (lineSpec.NumCalcs - 1)
            xv = xMin - stepSize
            For p = 1 To lineSpec.NumCalcs
                xv = xv + stepSize
                xOut(p) = xv
                yOut(p) = coefficients(0)
                term = 1
                For k = 1 To degree
                    term = term * xv
                    yOut(p) = yOut(p) + coefficients(k) * term
                Next k
            Next p
            ReDim coefficients(0)
        End Sub

        ''' <summary>
        ''' flags is added to rather than set: non-empty lowText adds 1 and non-empty highText adds
        ''' 2, so from 0 the result 3 means both strings were converted. An empty string leaves its
        ''' number unchanged.
        ''' </summary>
        Public Sub ParseNumericText(ByRef lowText As String, ByRef highText As String, ByRef low As Double, ByRef high As Double, ByRef flags As Integer)
            If lowText > "" Then
                low = SpecialFunctions.NormalizeNumericString(lowText)
                flags = flags + 1
            End If

            If highText > "" Then
                '  convert scales to real numbers
                high = SpecialFunctions.NormalizeNumericString(highText)
                flags = flags + 2
            End If
        End Sub

        Public Function RandomBetween(ByVal low As Double, ByVal high As Double) As Double
            Dim result As Double

            ' Scales a draw from MersenneRandom.NextSingleUnit onto the span from low to high: low
            ' 2, high 5 and a draw of 0.5 give 3.5.
            result = low + MersenneRandom.NextSingleUnit() * (high - low)
            RandomBetween = result
            Exit Function
        End Function

        ''' <summary>
        ''' Prepares scattered data for spline drawing and draws it. Points are sorted by x, runs of
        ''' equal x collapse into one knot at the mean of their y, and at least three distinct x
        ''' values are required. RunSolver then finds the knot slopes, and RunSmoothingPass
        ''' evaluates the cubic at outCount evenly spaced x into xOut and yOut. errorCode is 1 for
        ''' fewer than three points and -1 for fewer than three distinct x.
        ''' </summary>
        Public Sub GroupPointsByX(ByVal n As Integer, ByVal outCount As Integer, ByVal method As Integer, ByVal xData() As Double, ByVal yData() As Double, ByRef xOut() As Double, ByRef yOut() As Double, ByRef errorCode As Integer)
            Dim status As Integer
            Dim workIndex As Integer
            Dim lastX As Double

            errorCode = 0
            Dim groupSize As Double
            Dim slopes() As Double
            Dim slopeOut() As Double
            Dim k As Integer
            Dim m As Integer
            Dim idx As Integer
            Dim workSize As Integer
            Dim groupCount As Integer
            Dim pointCount As Integer = n
            If pointCount < 3 Then
                errorCode = 1
                Exit Sub
            End If

            Dim order(pointCount) As Integer
            Dim range As Double
            Dim xGrouped(pointCount) As Double
            Dim stepSize As Double
            Dim xHigh As Double
            Dim xLow As Double
            Dim xCurrent As Double
            Dim yGrouped(pointCount) As Double
            Call SortRoutines.ArgSortDoubles(pointCount, xData, order)

            ' average the y values of points with equal x
            groupCount = 1
            groupSize = 0.0
            Dim yCurrent As Double
            ' A group's sums are divided when the next x differs, or at the last point. Example: x
            ' 1, 1, 2, 3 with y 2, 4, 5, 6 gives knots (1,3), (2,5) and (3,6); a last point that
            ' opens a new group keeps its own value, since it needs no division.
            For m = 1 To pointCount
                idx = order(m)
                If m > 1 Then
                    If xData(idx) = lastX Then
                        xGrouped(groupCount) = xGrouped(groupCount) + xData(idx)
                        yGrouped(groupCount) = yGrouped(groupCount) + yData(idx)
                        groupSize = groupSize + 1
                        If m = pointCount Then
                            If groupSize > 1 Then
                                xGrouped(groupCount) = xGrouped(groupCount) / groupSize
                                yGrouped(groupCount) = yGrouped(groupCount) / groupSize
                                xCurrent = xGrouped(groupCount)
                                yCurrent = yGrouped(groupCount)
                            End If
                        End If
                    Else
                        xGrouped(groupCount) = xGrouped(groupCount) / groupSize
                        yGrouped(groupCount) = yGrouped(groupCount) / groupSize
                        xCurrent = xGrouped(groupCount)
                        yCurrent = yGrouped(groupCount)
                        groupSize = 1
                        groupCount = groupCount + 1
                        xGrouped(groupCount) = xData(idx)
                        yGrouped(groupCount) = yData(idx)
                    End If
                Else
                    groupSize = 1
                    xGrouped(groupCount) = xData(idx)
                    yGrouped(groupCount) = yData(idx)
                    xCurrent = xGrouped(groupCount)
                    yCurrent = yGrouped(groupCount)
                End If
                lastX = xData(idx)
            Next m

            If groupCount < 3 Then
                errorCode = -1
                Exit Sub
            End If
            pointCount = groupCount
            ' Outputs are indexed 1..outCount, and slopes has one entry per distinct x.
            ReDim xOut(outCount), yOut(outCount), slopeOut(outCount)
            ReDim slopes(pointCount)

            xHigh = xGrouped(groupCount)
            xLow = xGrouped(1)
            If xHigh = xLow Then
                errorCode = -1
                Exit Sub
            End If

            ' evenly spaced output abscissas
            range = xHigh - xLow
            ' outCount - 1 is the divisor, so at least two outputs are needed; x starts one step
            ' below xLow so the first output lands on it.
            stepSize = (xHigh - xLow) / (outCount - 1)
            xCurrent = xLow - stepSize

            For k = 1 To outCount
                xCurrent = xCurrent + stepSize
                xOut(k) = xCurrent
            Next k

            ' workSize sizes SolveBandedSystem's steps and diag arrays, which are indexed up to
            ' the number of knots.
            workSize = 2 * pointCount + 10

            RunSolver(pointCount, xGrouped, yGrouped, slopes, method, workSize, workIndex, status)

            RunSmoothingPass(workIndex, pointCount, xGrouped, yGrouped, slopes, outCount, xOut, yOut, slopeOut, status)
        End Sub
    End Module
End Namespace
