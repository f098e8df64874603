' Computes exact conditional odds-ratio probabilities and confidence limits for 2x2 tables, plus
' general root finding and numerical integration for other statistical calculations.
' Log-factorials are cached in the AppGlobals tables, which EnsureLogTable grows before
' LogCombination reads them; ComputeConditionalProbability builds its tail sums from those values.
' Root searches run in stages: SolveOddsBound or a caller checks the endpoints, BracketOddsBounds
' or FindSignChangeBounds scans for a sign change, and BrentRoot or BrentRootWithLogging refines
' it. Both root finders evaluate a residual chosen by a problem code, with its parameters packed
' in an XA array. AppGlobals.MinDoubleLimit serves as the shared marker for an invalid evaluation
' or a failed search.
Imports System.Math
Namespace Charting
Partial Module ExactOddsMath


    ''' <summary>
    ''' Keeps SampleValues(j) = Log(j) and ReferenceValues(j) = Log(j!) as a running sum for every j
    ''' up to AppGlobals.ProbCalcCount, growing both arrays so that index pVNsub is valid. pbase is
    ''' the first index to fill, or -1 when nothing needs filling.
    ''' </summary>
    Public Sub EnsureLogTable(ByRef pVNsub As Integer)
        Dim pbase As Integer
        Dim j As Integer

        ' When tables exist and already reach pVNsub, nothing is done. Otherwise filling restarts
        ' at the old top index, because that entry's neighbour below is needed for the running
        ' sum.
        If AppGlobals.ProbCalcCount > 0 Then
            If pVNsub <= AppGlobals.ProbCalcCount Then
                pbase = -1
            Else
                pbase = AppGlobals.ProbCalcCount
                ' Small shortfalls grow the table by a fixed 500 to reduce later regrowth.
                ' Example: with 500 entries, a request for 700 gives 1000 and a request for 2000
                ' gives exactly 2000.
                If (pVNsub - AppGlobals.ProbCalcCount) <= 500 Then
                    AppGlobals.ProbCalcCount = AppGlobals.ProbCalcCount + 500
                Else
                    AppGlobals.ProbCalcCount = pVNsub
                End If
            End If
        Else
            ' The first call allocates at least 500 entries. Filling starts at 2 because fresh
            ' arrays hold zeros, and Log(0!) and Log(1!) are both 0.
            If pVNsub <= 0 Then
                AppGlobals.ProbCalcCount = 500
            ElseIf pVNsub > 500 Then
                AppGlobals.ProbCalcCount = pVNsub
            Else
                AppGlobals.ProbCalcCount = 500
            End If
            pbase = 2
        End If

        ' A fresh table uses a plain ReDim. Growth uses ReDim Preserve, because the running sum at
        ' pbase reads the kept entry at pbase - 1.
        If pbase = 2 Then
            ReDim AppGlobals.SampleValues(AppGlobals.ProbCalcCount)
            ReDim AppGlobals.ReferenceValues(AppGlobals.ProbCalcCount)
        ElseIf pbase > 2 Then
            ReDim Preserve AppGlobals.SampleValues(AppGlobals.ProbCalcCount)
            ReDim Preserve AppGlobals.ReferenceValues(AppGlobals.ProbCalcCount)
        End If

        If pbase > 1 Then
            ' Each entry adds Log(j) to the previous running sum, so entries must be filled in
            ' increasing order of j.
            For j = pbase To AppGlobals.ProbCalcCount
                AppGlobals.SampleValues(j) = Log(j)
                AppGlobals.ReferenceValues(j) = AppGlobals.ReferenceValues(j - 1) + AppGlobals.SampleValues(j)
            Next j
        End If
    End Sub


    ''' <summary>
    ''' Scans xL..xR in steps of pStepSize, evaluating EvaluateTargetFunction, to find two points
    ''' whose residuals differ in sign. These come back in A &lt;= B as a starting bracket for
    ''' BrentRoot.
    ''' </summary>
    Public Sub BracketOddsBounds(ByRef pProblem As Integer, ByRef xL As Double, ByRef xR As Double, ByRef pStepSize As Double, ByRef A As Double, ByRef B As Double, ByRef pDat() As Double, ByRef kDat As Integer)
        Dim pStep As Double
        Dim X2 As Double
        Dim pFX2 As Double
        Dim j As Integer

        ' MinDoubleLimit marks "not yet found". It is the same value that residual functions
        ' return for an invalid point.
        A = AppGlobals.MinDoubleLimit
        B = AppGlobals.MinDoubleLimit
        pStep = pStepSize

        ' Up to three passes are made, and each pass quarters the step. A and B are not reset
        ' between passes, so a side found earlier is kept until a later point replaces it.
        For j = 1 To 3
            For X2 = xL To xR Step pStep
                pFX2 = EvaluateTargetFunction(pProblem, X2, pDat, kDat)

                ' Points whose residual is the invalid marker are skipped and do not count as
                ' either sign.
                If pFX2 <> AppGlobals.MinDoubleLimit Then
                    If pFX2 <= 0 Then
                        A = X2
                    End If
                    If pFX2 > 0 Then
                        B = X2
                    End If

                    ' A records the latest point with residual <= 0 and B the latest with residual
                    ' > 0. Stopping as soon as both exist leaves them at the first sign change
                    ' met. Example: residuals at 0, 0.25, 0.5 are negative and at 0.75 positive,
                    ' giving A = 0.5 and B = 0.75.
                    If (A <> AppGlobals.MinDoubleLimit) And (B <> AppGlobals.MinDoubleLimit) Then Exit For

                End If

            Next X2
            If (A <> AppGlobals.MinDoubleLimit) And (B <> AppGlobals.MinDoubleLimit) Then Exit For
            pStep = pStep / 4
        Next j

        ' A side never found falls back to the scan's endpoint. The caller can detect this case as
        ' A = xL together with B = xR.
        If A = AppGlobals.MinDoubleLimit Then A = xL
        If B = AppGlobals.MinDoubleLimit Then B = xR

        ' Residuals may fall as x rises, in which case B < A. Swapping keeps A as the smaller
        ' value.
        If A > B Then Call SpecialFunctions.SwapDoubles(A, B)

    End Sub

    ''' <summary>
    ''' Works like BracketOddsBounds, but over the caller's list pPoints(1..nK) with
    ''' EvaluateModelCase and a single pass. It finds the first adjacent pair of valid points whose
    ''' residuals differ in sign.
    ''' </summary>
    Public Sub FindSignChangeBounds(ByRef pProblem As Integer, ByRef nK As Integer, ByRef pPoints() As Double, _
                               ByRef A As Double, ByRef B As Double, _
                               ByRef pDat() As Double, ByRef kDat As Integer, ByRef pForm As Object)
        Dim kPoint As Integer
        Dim pFX As Double

        A = AppGlobals.MinDoubleLimit
        B = AppGlobals.MinDoubleLimit
        For kPoint = 1 To nK
            pFX = EvaluateModelCase(pProblem, pPoints(kPoint), pDat, kDat, pForm)
            If pFX <> AppGlobals.MinDoubleLimit Then
                If pFX <= 0 Then A = pPoints(kPoint)
                If pFX > 0 Then B = pPoints(kPoint)
                If (A <> AppGlobals.MinDoubleLimit) And (B <> AppGlobals.MinDoubleLimit) Then Exit For
            End If
            If (A <> AppGlobals.MinDoubleLimit) And (B <> AppGlobals.MinDoubleLimit) Then Exit For
        Next kPoint

        ' A missing side falls back to the first or last listed point. pPoints is used from index
        ' 1, so nK must be at least 1.
        If A = AppGlobals.MinDoubleLimit Then A = pPoints(1)
        If B = AppGlobals.MinDoubleLimit Then B = pPoints(nK)

        If A > B Then Call SpecialFunctions.SwapDoubles(A, B)
    End Sub

    ''' <summary>
    ''' The trace level of the root searches: the debug option read from the registry at start
    ''' (LicenseChecker.RunStartup). At level 1 each iteration is written to the form's notes box.
    ''' </summary>
    Public Function GetTraceLevel(ByVal form As Object) As Integer
        ' Val reads only the leading number of the stored option text, and CInt rounds it to a
        ' whole level.
        Return CInt(Val(AppGlobals.PageLayoutSettings.DebugOption))
    End Function

    ''' <summary>
    ''' Runs Brent's method (inverse quadratic or secant steps guarded by bisection) on
    ''' EvaluateModelCase between A and B. At trace level 1 it writes the iteration count and
    ''' current estimate to the form. It returns the root estimate, or MinDoubleLimit when A and B
    ''' do not bracket a sign change.
    ''' </summary>
    Public Function BrentRootWithLogging(ByRef pProblem As Integer, ByRef pWholeNumbers As Integer, ByRef A As Double, ByRef B As Double, ByRef tol As Double, ByRef XA() As Double, ByRef pMaxIter As Integer, ByRef pForm As Object) As Double
        Dim pa As Double
        Dim pb As Double
        Dim pc As Double
        Dim pfa As Double
        Dim pFB As Double
        Dim pfc As Double
        Dim d As Double
        Dim e As Double
        Dim p As Double
        Dim q As Double
        Dim r As Double
        Dim s As Double
        Dim tol1 As Double
        Dim Xm As Double
        Dim eps As Double
        Dim iterations As Integer
        Dim showSteps As Boolean
        Dim pBox As RichTextBox

        ' eps acts as a relative precision floor, so that the tolerance scales with the size of
        ' the root.
        eps = 0.00000003
        pa = A
        pb = B
        pfa = EvaluateModelCase(pProblem, pa, XA, pMaxIter, pForm)
        pFB = EvaluateModelCase(pProblem, pb, XA, pMaxIter, pForm)

        ' A zero at either endpoint still counts as a bracket; only strictly equal signs are
        ' rejected.
        If ((pfa > 0) And (pFB > 0)) Or ((pfa < 0) And (pFB < 0)) Then
            BrentRootWithLogging = AppGlobals.MinDoubleLimit
            Exit Function
        End If

        ' Setting c = b makes the first iteration's same-sign test pass, unless f(b) is 0. That
        ' moves c to a and seeds the step history d and e with b - a.
        pc = pb
        pfc = pFB
        If GetTraceLevel(pForm) = 1 Then
            showSteps = True
        End If

        For iterations = 1 To pMaxIter

            If (pProblem > 1) And showSteps Then
                ' The text box is fetched and stored back by a property name looked up through
                ' StringTable5, using late binding on the form object. This happens only for
                ' problem codes above 1.
                pBox = CType(CallByName(pForm, StringTable5.GetResourceId(9938), CallType.Get), RichTextBox)
                Call RichTextFormatter.SetFormattedText(pBox, StringTable5.GetResourceId(319589) & CStr(iterations) & StringTable5.GetResourceId(317395) & CStr(CSng(pb)))
                CallByName(pForm, StringTable5.GetResourceId(9938), CallType.Let, pBox)
            End If

            ' Restores the invariant that the root lies between b and c. When f(b) and f(c) share
            ' a sign, c moves back to the previous point a.
            If ((pFB > 0) And (pfc > 0)) Or ((pFB < 0) And (pfc < 0)) Then
                pc = pa
                pfc = pfa
                d = pb - pa
                e = d
            End If

            ' Keeps b as the best estimate, the endpoint with the smaller |f|. a temporarily holds
            ' the old b, so the next step interpolates through three distinct roles.
            If Abs(pfc) < Abs(pFB) Then
                pa = pb
                pb = pc
                pc = pa
                pfa = pFB
                pFB = pfc
                pfc = pfa
            End If

            ' Example: b = 10 and tol = 1e-6 give tol1 = 6e-7 + 5e-7 = 1.1e-6. Xm is half the
            ' bracket width, signed toward c.
            tol1 = 2 * eps * Abs(pb) + 0.5 * tol
            Xm = 0.5 * (pc - pb)

            ' With whole-number steps, the final point is evaluated once more. EvaluateModelCase
            ' stores by-products into XA, so this leaves XA matching the returned root.
            If (Abs(Xm) <= tol1) Or (pFB = 0) Then
                If pWholeNumbers = 1 Then
                    pFB = EvaluateModelCase(pProblem, pb, XA, pMaxIter, pForm)
                End If
                BrentRootWithLogging = pb
                Exit Function
            End If

            ' Interpolation is tried only if the step before last was not already tiny and |f| is
            ' shrinking. Otherwise the method bisects.
            If (Abs(e) >= tol1) And (Abs(pfa) > Abs(pFB)) Then
                s = pFB / pfa
                ' With only two distinct points (a = c) this is a secant step. Otherwise it is
                ' inverse quadratic interpolation through a, b and c, written as p/q.
                If pa = pc Then
                    p = 2 * Xm * s
                    q = 1 - s
                Else
                    q = pfa / pfc
                    r = pFB / pfc
                    p = s * (2 * Xm * q * (q - r) - (pb - pa) * (r - 1))
                    q = (q - 1) * (r - 1) * (s - 1)
                End If
                If p > 0 Then q = -q
                p = Abs(p)
                ' The interpolated step is accepted only if it stays well inside the bracket (the
                ' 3*Xm*q bound) and is less than half the step before last. Otherwise the method
                ' bisects, which guarantees convergence.
                If 2 * p < SpecialFunctions.Minimum(3 * Xm * q - Abs(tol1 * q), Abs(e * q)) Then
                    e = d
                    d = p / q
                Else
                    d = Xm
                    e = d
                End If
            Else
                d = Xm
                e = d
            End If

            pa = pb
            pfa = pFB
            ' Steps smaller than tol1 are widened to tol1 toward c. This ensures each evaluation
            ' moves by a measurable amount.
            If Abs(d) > tol1 Then
                pb = pb + d
            Else
                pb = pb + SpecialFunctions.CopySign(tol1, Xm)
            End If
            ' Int truncates toward minus infinity, so the search stays on integers, for example
            ' sample sizes. The bracket test still uses the truncated points.
            If pWholeNumbers = 1 Then
                pb = Int(pb)
            End If
            pFB = EvaluateModelCase(pProblem, pb, XA, pMaxIter, pForm)
        Next iterations

        ' After pMaxIter iterations without meeting the tolerance, the last estimate is returned
        ' with no failure marker.
        BrentRootWithLogging = pb
    End Function

    ''' <summary>
    ''' Runs the same Brent iteration as BrentRootWithLogging, but on EvaluateTargetFunction, with
    ''' no trace output and no extra evaluation at the end. pMaxIter also goes to the residual as
    ''' its kDat argument.
    ''' </summary>
    Public Function BrentRoot(ByRef pProblem As Integer, ByRef pWholeNumbers As Integer, ByRef A As Double, ByRef B As Double, ByRef tol As Double, ByRef XA() As Double, ByRef pMaxIter As Integer) As Double
        Dim pa As Double
        Dim pb As Double
        Dim pc As Double
        Dim pfa As Double
        Dim pFB As Double
        Dim pfc As Double
        Dim d As Double
        Dim e As Double
        Dim p As Double
        Dim q As Double
        Dim r As Double
        Dim s As Double
        Dim tol1 As Double
        Dim Xm As Double
        Dim eps As Double
        Dim iterations As Integer

        eps = 0.00000003
        pa = A
        pb = B
        pfa = EvaluateTargetFunction(pProblem, pa, XA, pMaxIter)
        pFB = EvaluateTargetFunction(pProblem, pb, XA, pMaxIter)

        ' If both endpoint residuals have the same strict sign, MinDoubleLimit is returned.
        ' Callers must check for it before using the result as a root.
        If ((pfa > 0) And (pFB > 0)) Or ((pfa < 0) And (pFB < 0)) Then
            BrentRoot = AppGlobals.MinDoubleLimit
            Exit Function
        End If

        pc = pb
        pfc = pFB

        For iterations = 1 To pMaxIter

            If ((pFB > 0) And (pfc > 0)) Or ((pFB < 0) And (pfc < 0)) Then
                pc = pa
                pfc = pfa
                d = pb - pa
                e = d
            End If

            If Abs(pfc) < Abs(pFB) Then
                pa = pb
                pb = pc
                pc = pa
                pfa = pFB
                pFB = pfc
                pfc = pfa
            End If

            tol1 = 2 * eps * Abs(pb) + 0.5 * tol
            Xm = 0.5 * (pc - pb)

            ' Unlike BrentRootWithLogging, nothing is re-evaluated here. The residuals in
            ' EvaluateTargetFunction do not write results back into XA.
            If (Abs(Xm) <= tol1) Or (pFB = 0) Then
                BrentRoot = pb
                Exit Function
            End If

            If (Abs(e) >= tol1) And (Abs(pfa) > Abs(pFB)) Then
                s = pFB / pfa
                If pa = pc Then
                    p = 2 * Xm * s
                    q = 1 - s
                Else
                    q = pfa / pfc
                    r = pFB / pfc
                    p = s * (2 * Xm * q * (q - r) - (pb - pa) * (r - 1))
                    q = (q - 1) * (r - 1) * (s - 1)
                End If
                If p > 0 Then q = -q
                p = Abs(p)
                If 2 * p < SpecialFunctions.Minimum(3 * Xm * q - Abs(tol1 * q), Abs(e * q)) Then
                    e = d
                    d = p / q
                Else
                    d = Xm
                    e = d
                End If
            Else
                d = Xm
                e = d
            End If

            pa = pb
            pfa = pFB
            If Abs(d) > tol1 Then
                pb = pb + d
            Else
                pb = pb + SpecialFunctions.CopySign(tol1, Xm)
            End If
            If pWholeNumbers = 1 Then
                pb = Int(pb)
            End If
            pFB = EvaluateTargetFunction(pProblem, pb, XA, pMaxIter)
        Next iterations

        BrentRoot = pb
    End Function

    ''' <summary>
    ''' Finds a root of EvaluateTargetFunction between V1Sub and V2Sub. If the endpoints do not
    ''' already bracket it, it first scans the interval, then hands the bracket to BrentRoot. It
    ''' returns MinDoubleLimit if no bracket is found.
    ''' </summary>
    Public Function SolveOddsBound(ByRef pProblem As Integer, ByRef pWholeNumbers As Integer, ByRef V1Sub As Double, ByRef V2Sub As Double, ByRef tol As Double, ByRef XA() As Double, ByRef kDat As Integer) As Double
        Dim X1 As Double
        Dim X2 As Double
        Dim FX1 As Double
        Dim fx2 As Double
        Dim nSteps As Integer
        Dim pStep As Double
        Dim ax As Double
        Dim bx As Double

        X1 = V1Sub
        X2 = V2Sub
        If X1 > X2 Then Call SpecialFunctions.SwapDoubles(X1, X2)

        FX1 = EvaluateTargetFunction(pProblem, X1, XA, kDat)
        fx2 = EvaluateTargetFunction(pProblem, X2, XA, kDat)

        ' A scan is needed when the endpoints share a sign or either evaluation is invalid.
        If ((FX1 > 0) And (fx2 > 0)) Or ((FX1 < 0) And (fx2 < 0)) Or (FX1 = AppGlobals.MinDoubleLimit) Or (fx2 = AppGlobals.MinDoubleLimit) Then
            nSteps = 10
            ' Ten points means nine intervals. Example: X1 = 0 and X2 = 9 give step 1, which
            ' BracketOddsBounds refines to 0.25 and then 0.0625.
            pStep = (X2 - X1) / (nSteps - 1)
            Call BracketOddsBounds(pProblem, X1, X2, pStep, ax, bx, XA, kDat)
            ' Getting both endpoints back means the coarse scan fell back on both sides, so a
            ' second scan at 33 points (32 intervals) tries again.
            If (ax = X1) And (bx = X2) Then
                nSteps = 33
                pStep = (X2 - X1) / (nSteps - 1)
                Call BracketOddsBounds(pProblem, X1, X2, pStep, ax, bx, XA, kDat)
            End If
        Else
            ax = X1
            bx = X2
        End If

        ' kDat is passed as BrentRoot's iteration limit.
        SolveOddsBound = BrentRoot(pProblem, pWholeNumbers, ax, bx, tol, XA, kDat)
    End Function

    ''' <summary>
    ''' Returns the residual for problem code pProblem at X. Its sign change marks the wanted root.
    ''' Most cases first write X into an XA slot and store computed by-products back into XA, so XA
    ''' is both input and output.
    ''' </summary>
    Public Function EvaluateModelCase(ByRef pProblem As Integer, ByRef X As Double, ByRef XA() As Double, ByRef kDat As Integer, ByRef pForm As Object) As Double
        Dim pLimit As Double
        Dim FX1 As Double
        Dim X1 As Double
        Dim eps As Double
        Dim base1 As Double
        Dim base2 As Double
        Dim pStats As PowerMath.PassStatistics
        Dim i As Integer
        Dim ce4 As Integer
        Dim nPts As Integer
        Dim kA As Integer
        Dim kB As Integer
        Dim pShape As Double
        Dim pScale As Double
        Dim pXs() As Double
        Dim pYs() As Double
        Dim j As Integer

        Select Case pProblem

            Case 1

                ' Residual is the boundary estimate from XA(2..4) minus the target in XA(1).
                FX1 = SpecialFunctions3.EstimateBoundaryRoot(X, XA(2), XA(3), XA(4)) - XA(1)

            Case 2

                ' Cases 2 to 5 place X in slot 3, 4, 1 or 2, and recompute the ratio XA(5) =
                ' XA(4)/XA(3) whenever slot 3 or 4 changes. The resulting limit is stored in
                ' XA(13) and compared with the target XA(7).
                XA(3) = X
                XA(5) = XA(4) / XA(3)
                Call CoexistenceSolver.EvaluateSearchLimit(XA(1), XA(2), XA(3), XA(4), XA(5), XA(6), _
                                         pLimit, CInt(XA(8)), XA(9), XA(10), XA(11), _
                                         CInt(XA(12)), kDat, pForm)
                XA(13) = pLimit
                FX1 = pLimit - XA(7)

            Case 3

                XA(4) = X
                XA(5) = XA(4) / XA(3)
                Call CoexistenceSolver.EvaluateSearchLimit(XA(1), XA(2), XA(3), XA(4), XA(5), XA(6), _
                                         pLimit, CInt(XA(8)), XA(9), XA(10), XA(11), _
                                         CInt(XA(12)), kDat, pForm)
                XA(13) = pLimit
                FX1 = pLimit - XA(7)

            Case 4

                XA(1) = X
                Call CoexistenceSolver.EvaluateSearchLimit(XA(1), XA(2), XA(3), XA(4), XA(5), XA(6), _
                                         pLimit, CInt(XA(8)), XA(9), XA(10), XA(11), _
                                         CInt(XA(12)), kDat, pForm)
                XA(13) = pLimit
                FX1 = pLimit - XA(7)

            Case 5

                XA(2) = X
                Call CoexistenceSolver.EvaluateSearchLimit(XA(1), XA(2), XA(3), XA(4), XA(5), XA(6), _
                                         pLimit, CInt(XA(8)), XA(9), XA(10), XA(11), _
                                         CInt(XA(12)), kDat, pForm)
                XA(13) = pLimit
                FX1 = pLimit - XA(7)

            Case 6

                ' Cases 6 to 9 mirror cases 2 to 5 with the RocSolver calculation and its longer
                ' parameter list. The limit goes into XA(16).
                XA(3) = X
                XA(5) = XA(4) / XA(3)
                Call RocSolver.ComputeCorrectionFactor(XA(1), XA(2), XA(3), XA(4), XA(5), XA(6), _
                                         pLimit, CInt(XA(8)), XA(9), XA(10), XA(11), _
                                         XA(12), XA(13), XA(14), CInt(XA(15)), kDat, pForm)
                XA(16) = pLimit
                FX1 = pLimit - XA(7)

            Case 7

                XA(4) = X
                XA(5) = XA(4) / XA(3)
                Call RocSolver.ComputeCorrectionFactor(XA(1), XA(2), XA(3), XA(4), XA(5), XA(6), _
                                         pLimit, CInt(XA(8)), XA(9), XA(10), XA(11), _
                                         XA(12), XA(13), XA(14), CInt(XA(15)), kDat, pForm)
                XA(16) = pLimit
                FX1 = pLimit - XA(7)

            Case 8

                XA(1) = X
                Call RocSolver.ComputeCorrectionFactor(XA(1), XA(2), XA(3), XA(4), XA(5), XA(6), _
                                         pLimit, CInt(XA(8)), XA(9), XA(10), XA(11), _
                                         XA(12), XA(13), XA(14), CInt(XA(15)), kDat, pForm)
                XA(16) = pLimit
                FX1 = pLimit - XA(7)

            Case 9

                XA(2) = X
                Call RocSolver.ComputeCorrectionFactor(XA(1), XA(2), XA(3), XA(4), XA(5), XA(6), _
                                         pLimit, CInt(XA(8)), XA(9), XA(10), XA(11), _
                                         XA(12), XA(13), XA(14), CInt(XA(15)), kDat, pForm)
                XA(16) = pLimit
                FX1 = pLimit - XA(7)

            Case 10

                XA(2) = X
                ' pLimit is passed in pre-set to XA(5), and the residual is measured against that
                ' same XA(5).
                pLimit = XA(5)
                Call ModelAnalysis.ComputeSampleShare(XA(1), XA(2), XA(3), XA(4), pLimit, XA(6), _
                                         XA(7), XA(8), CInt(XA(9)), CInt(XA(10)), _
                                         XA(11), XA(12), pForm)
                XA(13) = pLimit
                FX1 = pLimit - XA(5)

            Case 11

                FX1 = SpecialFunctions2.EvaluateIntegral(X, XA(1), XA(2), XA(3)) - XA(4)

            Case 12

                XA(4) = X
                ' Cases 12 to 14 only place X into XA. The residual is read from XA(6) and XA(16)
                ' as they stand.
                FX1 = XA(6) - XA(16)

            Case 13

                XA(1) = X
                FX1 = XA(6) - XA(16)

            Case 14

                XA(2) = X
                FX1 = XA(6) - XA(16)

            Case 15

                X1 = X
                ' The mass between the two beta tails is 1 minus both tails. The residual is the
                ' target XA(4) minus that mass.
                base1 = TailProbability.RegularizedBeta(0, XA(2), XA(1), X1)
                base2 = 1 - TailProbability.RegularizedBeta(0, XA(3) - 1, XA(1), X1)
                eps = 1 - (base2 + base1)
                FX1 = XA(4) - eps

            Case 16

                X1 = X
                ' Likewise for the Poisson case: the upper tail beyond XA(2) minus the lower tail
                ' at XA(1), compared with the target XA(3).
                base1 = SpecialFunctions2.PoissonCdf(0, XA(1), X1)
                base2 = 1 - SpecialFunctions2.PoissonCdf(1, XA(2), X1)
                eps = base2 - base1
                FX1 = XA(3) - eps

            Case 17

                X1 = X
                i = CInt(XA(6))
                FX1 = XA(7) - eps

            Case 18

                X1 = X
                i = CInt(XA(6))
                FX1 = XA(7) - eps

            Case 19

                X1 = X
                i = CInt(XA(6))
                FX1 = XA(7) - eps

            Case 20

                X1 = X
                ' XA(3) = sum over i = 1..ce4-1 of (ce4 - i) * X^i. Example: ce4 = 3 gives 2X +
                ' X^2, and the residual is that sum minus XA(2).
                XA(4) = X
                ce4 = CInt(XA(1))
                XA(3) = 0
                For i = 1 To ce4 - 1
                    XA(3) = XA(3) + (ce4 - i) * X1 ^ i
                Next i
                FX1 = XA(3) - XA(2)

            Case 21

                pStats.MeanValue = XA(1)
                pStats.StdDev = XA(2)
                pStats.SampleCount = CInt(XA(5))
                ' A SampleCount of 0 selects the alpha/beta inputs; otherwise the same slots give
                ' the estimate and standard error. The computed lower bound is returned in XA(22).
                If pStats.SampleCount = 0 Then
                    pStats.AlphaValue = XA(3)
                    pStats.BetaValue = XA(4)
                Else
                    pStats.Estimate = XA(3)
                    pStats.StdError = XA(4)
                End If
                pStats.Threshold = X
                pStats.IterationCount = CInt(XA(7))
                pStats.MinEffect = XA(8)
                pStats.MaxEffect = XA(9)
                pStats.EffectStep = XA(10)
                pStats.Variance = XA(11)
                pStats.PooledVariance = XA(12)
                pStats.LogLikelihood = XA(13)
                pStats.ChiSquare = XA(14)
                pStats.PValue = XA(15)
                pStats.ConfidenceLevel = XA(16)
                pStats.Tolerance = XA(17)
                pStats.Residual = XA(18)
                pStats.Phase = CInt(XA(19))
                pStats.Weight = XA(20)
                pStats.Offset = XA(21)
                pStats.TrialCount = CInt(XA(23))
                Call PowerCalculator2.ProcessStrataStep(pStats, pForm)
                XA(22) = pStats.LowerBound
                FX1 = pStats.StdDev - pStats.LowerBound

            Case 22

                base1 = SpecialFunctions2.ComputePowerLawIntegral(X, XA(1), XA(2), XA(3), XA(4))
                FX1 = base1 - XA(5)

            Case 23

                ' XA(6) and XA(7) are offsets to the y and x data. Example: XA(1) = 3, XA(6) = 10
                ' and XA(7) = 20 read y from XA(11..13) and x from XA(21..23). The root is where
                ' the fitted shape is 0, and the scale is kept in XA(4).
                nPts = CInt(XA(1))
                ReDim pXs(nPts)
                ReDim pYs(nPts)
                kA = CInt(XA(6))
                kB = CInt(XA(7))
                For j = 1 To nPts
                    kA = kA + 1
                    kB = kB + 1
                    pXs(j) = XA(kB)
                    pYs(j) = XA(kA)
                Next j
                Call SpecialFunctions2.EstimateShapeParameter(nPts, pXs, pYs, X, pShape, pScale)
                XA(4) = pScale
                XA(5) = X
                FX1 = pShape

            ' An unknown code leaves FX1 at 0. The root finders treat that as an exact root at the
            ' first point tried.
            Case Else


        End Select

        EvaluateModelCase = FX1

    End Function

    ''' <summary>
    ''' Returns the residual for problem code pProblem at X, using read-only parameters from XA.
    ''' Codes that call ProportionIntervals pass on its MinDoubleLimit marker, which
    ''' BracketOddsBounds skips. Unknown codes return 0.
    ''' </summary>
    Public Function EvaluateTargetFunction(ByRef pProblem As Integer, ByRef X As Double, ByRef XA() As Double, ByRef kDat As Integer) As Double
        Dim pLimits As ConfidenceTypes.ConLimType
        Dim pTail As Double
        Dim FX1 As Double
        Dim pValues As ModelData.ValueSet
        Dim pSkew As Double
        Dim pOdds As SampleSizeTypes.ORProbType
        Dim pTerms As LinearModelTypes.TermStatistics
        Dim pBound As Double
        Dim pCrit As Double
        Dim pSide As Integer
        Dim base1 As Double
        Dim x1 As Double
        Dim x2 As Double
        Dim n1 As Double
        Dim n2 As Double
        Dim pShift As Double
        Dim p As Double
        Dim q As Double

        Select Case pProblem

            Case 1

                base1 = TailProbability.RegularizedBeta(0, XA(1), XA(2), X)
                FX1 = base1 - XA(3)

            Case 2

                base1 = SpecialFunctions2.PoissonCdf(CInt(XA(2)), XA(1), X)
                FX1 = base1 - XA(3)

            Case 3, 103, 203

                Call ProportionIntervals.ComputeCriticalValue(pProblem, XA(1), XA(2), XA(3), XA(4), X, pCrit, pSkew)
                ' Passing the marker on, instead of subtracting the target, keeps failed points
                ' recognisable to the bracketing scan.
                If pCrit = AppGlobals.MinDoubleLimit Then
                    FX1 = AppGlobals.MinDoubleLimit
                Else
                    FX1 = pCrit - XA(5)
                End If

            Case 5

                ' Code 5 asks ComputeCriticalValue for its calculation 7, not 5.
                Call ProportionIntervals.ComputeCriticalValue(7, XA(1), XA(2), XA(3), XA(4), X, pCrit, pSkew)
                If pCrit = AppGlobals.MinDoubleLimit Then
                    FX1 = AppGlobals.MinDoubleLimit
                Else
                    FX1 = pCrit - XA(5)
                End If

            Case 6

                Call ProportionIntervals.ComputeSkewTail(1, X, XA(1), XA(2), XA(3), XA(4), pTail, pSkew)
                If pTail = AppGlobals.MinDoubleLimit Then
                    FX1 = AppGlobals.MinDoubleLimit
                Else
                    ' Cases 6 and 8 differ only in the sign given to Sqrt(pTail) before the
                    ' skewness adjustment. XA(5) appears both inside the adjustment and as the
                    ' target.
                    FX1 = (Sqrt(pTail) - pSkew * (XA(5) - 1) / 6) ^ 2 - XA(5)
                End If

            Case 7

                Call ProportionIntervals.ComputeSkewTail(0, X, XA(1), XA(2), XA(3), XA(4), pTail, pSkew)
                If pTail = AppGlobals.MinDoubleLimit Then
                    FX1 = AppGlobals.MinDoubleLimit
                Else
                    FX1 = pTail - XA(5)
                End If

            Case 8

                Call ProportionIntervals.ComputeSkewTail(1, X, XA(1), XA(2), XA(3), XA(4), pTail, pSkew)
                If pTail = AppGlobals.MinDoubleLimit Then
                    FX1 = AppGlobals.MinDoubleLimit
                Else
                    FX1 = (-Sqrt(pTail) - pSkew * (XA(5) - 1) / 6) ^ 2 - XA(5)
                End If

            Case 9

                pSide = CInt(XA(6))
                pValues.Tau = XA(1)
                pValues.Phi = XA(2)
                pValues.Psi = XA(3)
                pValues.Epsilon = XA(4)
                Call ConfidenceLimits.ComputeScoreBounds(pValues, X, pCrit, pBound)
                ' XA(6) = 0 subtracts the target; any other value adds it, solving for the
                ' opposite side.
                If pSide = 0 Then
                    FX1 = pCrit - XA(5)
                Else
                    FX1 = pCrit + XA(5)
                End If

            Case 10

                pValues.Param2 = XA(1)
                pValues.Param3 = XA(2)
                pValues.Tau = XA(3)
                pValues.Phi = XA(4)
                pValues.Chi = XA(5)
                pValues.Epsilon = XA(6)
                pValues.Cutoff = XA(8)
                pValues.Upsilon = XA(9)
                Call ConfidenceLimits.SolveQuadraticRoot(pValues, X, pCrit)
                FX1 = pCrit - XA(7)

            Case 11

                ' Residual is the normal probability of the interval XA(1) ± X minus XA(2).
                ' Example: XA(1) = 0 and XA(2) = 0.95 give a root near 1.96.
                base1 = SpecialFunctions2.NormalCdf(XA(1) + X) - SpecialFunctions2.NormalCdf(XA(1) - X)
                FX1 = base1 - XA(2)

            Case 12

                Call BlendCalculator.ComputeDifferenceInterval(CInt(XA(7)), XA(1), XA(2), XA(3), XA(4), X, pLimits)
                ' XA(6) = 1 matches the lower limit; any other value matches the upper limit.
                If XA(6) = 1 Then
                    FX1 = pLimits.Lower - XA(5)
                Else
                    FX1 = pLimits.Upper - XA(5)
                End If

            Case 13

                Call BlendCalculator.ComputeDifferenceInterval(0, XA(1), XA(2), XA(3), XA(4), X, pLimits)
                If XA(6) = 1 Then
                    FX1 = pLimits.Lower - XA(5)
                Else
                    FX1 = pLimits.Upper - XA(5)
                End If

            Case 14

                pValues.Alpha = XA(4)
                pValues.Beta = XA(5)
                pValues.Gamma = XA(6)
                pValues.Delta = XA(7)
                Call ConfidenceLimits.ComputeConfidenceLimits(CInt(XA(1)), pValues, X, pLimits)
                If XA(2) = 0 Then
                    FX1 = pLimits.Lower - XA(3)
                Else
                    FX1 = pLimits.Upper - XA(3)
                End If

            Case 15

                x1 = XA(1)
                x2 = XA(2)
                n1 = XA(3)
                n2 = XA(4)
                pShift = XA(5)
                p = X
                q = 1 - p
                ' The root is where this weighted sum of the two binomial terms, with the second
                ' proportion shifted by XA(5), is zero. X, 1 - X, X + shift and 1 - X - shift must
                ' all be non-zero.
                base1 = x1 / (p + pShift) - (n1 - x1) / (q - pShift) + x2 / p - (n2 - x2) / q
                FX1 = base1

            Case 16

                ' XA(1..6) hold the count, two row totals, first column total, tail and target
                ' probability, in the layout written by ComputeOddsRatioLimits.
                pOdds.X = XA(1)
                pOdds.N1 = XA(2)
                pOdds.N2 = XA(3)
                pOdds.M1 = XA(4)
                pOdds.Tail = CInt(XA(5))
                pOdds.OddsRatio = X
                Call ComputeConditionalProbability(pOdds)
                FX1 = pOdds.Prob - XA(6)

            Case 17

                pTerms.Parameters.Kappa = XA(1)
                pTerms.Parameters.Nu = XA(2)
                pTerms.Parameters.Lambda = XA(3)
                pTerms.Parameters.Xi = XA(4)
                pTerms.Flag = CInt(XA(5))
                pTerms.Gain = XA(6)
                pTerms.Threshold = X
                ' Cases 17 and 18 vary the threshold and the upper limit respectively. They select
                ' table 0 or 1, and compare the returned SkewValue with XA(7).
                Call ProportionIntervals.ComputeTailTable(0, -2.0#, pTerms)
                FX1 = pTerms.SkewValue - XA(7)

            Case 18

                pTerms.Parameters.Kappa = XA(1)
                pTerms.Parameters.Nu = XA(2)
                pTerms.Parameters.Lambda = XA(3)
                pTerms.Parameters.Xi = XA(4)
                pTerms.Flag = CInt(XA(5))
                pTerms.Gain = XA(6)
                pTerms.UpperLimit = X
                Call ProportionIntervals.ComputeTailTable(1, -2.0#, pTerms)
                FX1 = pTerms.SkewValue - XA(7)

            Case 19, 119, 219

                Call ProportionIntervals.ComputeCriticalValue(pProblem, XA(1), XA(2), XA(3), XA(4), X, pCrit, pSkew)
                If pCrit = AppGlobals.MinDoubleLimit Then
                    FX1 = AppGlobals.MinDoubleLimit
                Else
                    FX1 = pCrit - XA(5)
                End If

            Case 20, 120

                Call ProportionIntervals.ComputeCriticalValue(pProblem, XA(1), XA(2), XA(3), XA(4), X, pCrit, pSkew)
                If pCrit = AppGlobals.MinDoubleLimit Then
                    FX1 = AppGlobals.MinDoubleLimit
                Else
                    FX1 = pCrit - XA(5)
                End If

            Case 21

                FX1 = SpecialFunctions2.ComputeAngularTerm(0, X, XA(1), XA(2)) - XA(3)

            Case 22

                FX1 = SpecialFunctions2.ComputeModifiedBesselI0(X) - XA(1)

            Case Else


        End Select

        EvaluateTargetFunction = FX1

    End Function

    ''' <summary>
    ''' Completes a 2x2 cell set once. It applies the correction chosen by Index, derives row and
    ''' column totals, the grand total and three proportions, and marks Count = 1 so that repeat
    ''' calls change nothing.
    ''' </summary>
    Public Sub UpdateCellTotals(ByRef pCells As PassStructures.ParameterSet)

        ' A non-zero Count means totals were already derived, so the correction is not applied
        ' twice.
        If pCells.Count <> 0 Then Exit Sub

        Select Case pCells.Index

            Case 1

                ' Index 1 adds Rho only to cells whose whole part is 0, replacing them by Rho. A
                ' cell of 0.3 therefore becomes exactly Rho.
                If Int(pCells.Kappa) = 0 Then pCells.Kappa = Int(pCells.Kappa) + pCells.Rho
                If Int(pCells.Lambda) = 0 Then pCells.Lambda = Int(pCells.Lambda) + pCells.Rho
                If Int(pCells.Nu) = 0 Then pCells.Nu = Int(pCells.Nu) + pCells.Rho
                If Int(pCells.Xi) = 0 Then pCells.Xi = Int(pCells.Xi) + pCells.Rho

            Case 2

                ' Index 2 truncates every cell and adds Rho to all four.
                pCells.Kappa = Int(pCells.Kappa) + pCells.Rho
                pCells.Lambda = Int(pCells.Lambda) + pCells.Rho
                pCells.Nu = Int(pCells.Nu) + pCells.Rho
                pCells.Xi = Int(pCells.Xi) + pCells.Rho

            Case Else

                ' Other indexes add Low to cells whose whole part is 0, but only when Low is
                ' positive.
                If pCells.Low > 0 Then
                    If Int(pCells.Kappa) = 0 Then pCells.Kappa = Int(pCells.Kappa) + pCells.Low
                    If Int(pCells.Lambda) = 0 Then pCells.Lambda = Int(pCells.Lambda) + pCells.Low
                    If Int(pCells.Nu) = 0 Then pCells.Nu = Int(pCells.Nu) + pCells.Low
                    If Int(pCells.Xi) = 0 Then pCells.Xi = Int(pCells.Xi) + pCells.Low
                End If

        End Select

        ' Example: Kappa 3, Lambda 0.5, Nu 2, Xi 5 give Theta2 3.5, Gamma 7, High 5, Sigma3 5.5
        ' and Delta2 10.5.
        pCells.Theta2 = pCells.Kappa + pCells.Lambda
        pCells.Gamma = pCells.Nu + pCells.Xi
        pCells.High = pCells.Kappa + pCells.Nu
        pCells.Sigma3 = pCells.Lambda + pCells.Xi
        pCells.Delta2 = pCells.Theta2 + pCells.Gamma
        pCells.Epsilon = 0.0#
        pCells.Zeta = 0.0#
        pCells.Eta = 0.0#

        ' Each proportion stays 0 when its total is not positive. In the example above, Epsilon =
        ' 3/3.5 ≈ 0.857, Zeta = 2/7 ≈ 0.286 and Eta = 5/10.5 ≈ 0.476.
        If pCells.Theta2 > 0 Then
            pCells.Epsilon = pCells.Kappa / pCells.Theta2
        End If
        If pCells.Gamma > 0 Then
            pCells.Zeta = pCells.Nu / pCells.Gamma
        End If
        If pCells.Delta2 > 0 Then
            pCells.Eta = (pCells.Kappa + pCells.Nu) / pCells.Delta2
        End If

        pCells.Count = 1
    End Sub

    ''' <summary>
    ''' Finds exact conditional limits for the odds ratio of the table [a b; c d] at level pAlpha.
    ''' Each limit is the odds ratio where a one-sided conditional tail equals pAlpha/2, found by
    ''' BrentRoot on problem 16. A large-sample estimate guides the bracketing, which expands by
    ''' powers of 10.
    ''' </summary>
    Public Sub ComputeOddsRatioLimits(ByRef pAlpha As Double, ByRef pCellA As Double, ByRef pCellB As Double, _
                                ByRef pCellC As Double, ByRef pCellD As Double, _
                                ByRef pLower As Double, ByRef pUpper As Double)
        Dim pOdds As SampleSizeTypes.ORProbType
        Dim pHalf As Double
        Dim XA(7) As Double
        Dim pAnchor As Double
        Dim j As Integer
        Dim pEstLow As Double
        Dim pTry As Double
        Dim pMaxIter As Integer
        Dim pLogOR As Double
        Dim pSE As Double
        Dim tol As Double
        Dim pEstHigh As Double
        Dim a1 As Double
        Dim b1 As Double
        Dim c1 As Double
        Dim d1 As Double
        Dim z As Double
        Dim aa As Double
        Dim bb As Double
        Dim cc As Double
        Dim dd As Double

        tol = AppGlobals.Epsilon12
        pMaxIter = 500
        pHalf = pAlpha / 2
        ' z is the two-sided normal critical value, for example about 1.96 for pAlpha = 0.05.
        z = Abs(SpecialFunctions2.NormalQuantileIterative(pHalf))

        ' Cells are truncated to whole counts, because the conditional distribution is defined
        ' over integers.
        a1 = Int(pCellA)
        b1 = Int(pCellB)
        c1 = Int(pCellC)
        d1 = Int(pCellD)

        ' The conditioning margins are the first row (a+b), the second row (c+d) and the first
        ' column (a+c), with a as the observed count.
        pOdds.N1 = a1 + b1
        pOdds.N2 = c1 + d1
        pOdds.M1 = a1 + c1
        pOdds.X = a1

        ' Adding 0.5 to each cell keeps the logarithm finite when a cell is zero. Example: a = 10,
        ' b = 5, c = 4, d = 12 give an odds ratio of about 5.30 and a log standard error of about
        ' 0.761. The approximate 95% range is then about 1.19 to 23.6.
        aa = a1 + 0.5
        bb = b1 + 0.5
        cc = c1 + 0.5
        dd = d1 + 0.5
        pLogOR = Log(aa / bb * dd / cc)
        pSE = Sqrt(1 / aa + 1 / bb + 1 / cc + 1 / dd)
        pEstLow = pLogOR - Abs(z) * pSE
        pEstHigh = pLogOR + Abs(z) * pSE
        pEstLow = Exp(pEstLow)
        ' The starting upper odds ratio is capped at 99999 when its log reaches 100.
        If pEstHigh < 100 Then
            pEstHigh = Exp(pEstHigh)
        Else
            pEstHigh = 99999
        End If
        pLogOR = Exp(pLogOR)

        ' Tail 0 is P(count >= observed). The lower limit is where this equals pAlpha/2, starting
        ' from the approximate lower value.
        pOdds.Tail = 0
        pOdds.OddsRatio = pEstLow
        Call ComputeConditionalProbability(pOdds)
        ' Already below the target there, so the root lies above. The point estimate or the
        ' approximate upper value serves as the other end, whichever has a tail above the target.
        If pOdds.Prob < pHalf Then
            pTry = pOdds.OddsRatio
            pOdds.OddsRatio = pLogOR
            Call ComputeConditionalProbability(pOdds)
            If pOdds.Prob > pHalf Then
                pAnchor = pLogOR
            Else
                pAnchor = pEstHigh
            End If
        Else
            pAnchor = pOdds.OddsRatio
            ' At or above the target, the odds ratio is divided by 10, 100, … up to 10^10 until
            ' the tail drops below. pTry is left at the last value tried.
            For j = 1 To 10
                pTry = pAnchor / 10 ^ j
                pOdds.OddsRatio = pTry
                Call ComputeConditionalProbability(pOdds)
                If pOdds.Prob < pHalf Then Exit For
            Next j
        End If

        XA(1) = pOdds.X
        XA(2) = pOdds.N1
        XA(3) = pOdds.N2
        XA(4) = pOdds.M1
        XA(5) = pOdds.Tail
        XA(6) = pHalf
        ' If no sign change was reached, BrentRoot returns MinDoubleLimit and that becomes pLower.
        pLower = BrentRoot(16, 0, pTry, pAnchor, tol, XA, pMaxIter)

        ' Tail 1 is P(count <= observed), and the upper limit mirrors the lower search. Starting
        ' from the approximate upper value, the odds ratio is multiplied by powers of 10 when
        ' needed.
        pOdds.Tail = 1
        pOdds.OddsRatio = pEstHigh
        Call ComputeConditionalProbability(pOdds)
        If pOdds.Prob < pHalf Then
            pTry = pOdds.OddsRatio
            pOdds.OddsRatio = pLogOR
            Call ComputeConditionalProbability(pOdds)
            If pOdds.Prob > pHalf Then
                pAnchor = pLogOR
            Else
                pAnchor = pEstLow
            End If
        Else
            pAnchor = pOdds.OddsRatio
            For j = 1 To 10
                pTry = pAnchor * 10 ^ j
                pOdds.OddsRatio = pTry
                Call ComputeConditionalProbability(pOdds)
                If pOdds.Prob < pHalf Then Exit For
            Next j
        End If

        XA(1) = pOdds.X
        XA(2) = pOdds.N1
        XA(3) = pOdds.N2
        XA(4) = pOdds.M1
        XA(5) = pOdds.Tail
        XA(6) = pHalf
        ' The tail slot XA(5) now holds 1, so problem 16 evaluates the lower tail for this search.
        pUpper = BrentRoot(16, 0, pAnchor, pTry, tol, XA, pMaxIter)
    End Sub

    ''' <summary>
    ''' Computes a one-sided tail of the conditional count in the first row given both margins and
    ''' an odds ratio, storing it in Prob. Tail 0 gives P(X &gt;= observed) and Tail 1 gives P(X
    ''' &lt;= observed). All terms are summed in log space.
    ''' </summary>
    Public Sub ComputeConditionalProbability(ByRef pOdds As SampleSizeTypes.ORProbType)
        Dim pLow As Integer
        Dim pFirstMax As Double
        Dim pHighIdx As Integer
        Dim pMax As Double
        Dim pFlip As Integer
        Dim r As Integer
        Dim X As Double
        Dim pLogTheta As Double
        Dim pM As Double
        Dim pRow1 As Double
        Dim pRow2 As Double
        Dim pTheta As Double
        Dim pTerm As Double
        Dim pLogTerm As Double
        Dim pTotal As Double
        Dim pTailSum As Double
        Dim pObs As Integer

        pM = pOdds.M1
        ' For odds ratios above 1 the rows are swapped and 1/OR is used, so Log(pTheta) is never
        ' positive. The observed count becomes M1 - X in swapped terms.
        If pOdds.OddsRatio > 1 Then
            pRow1 = pOdds.N2
            pRow2 = pOdds.N1
            pObs = CInt(pOdds.M1 - pOdds.X)
            pTheta = 1 / pOdds.OddsRatio
            pFlip = 1
        Else
            pRow1 = pOdds.N1
            pRow2 = pOdds.N2
            pObs = CInt(pOdds.X)
            pTheta = pOdds.OddsRatio
            pFlip = 0
        End If

        ' Possible counts run from max(0, M1 - second row) to min(first row, M1). Example: rows 15
        ' and 16 with M1 = 14 give 0..14.
        pLow = CInt(SpecialFunctions.Maximum(0.0#, pM - pRow2))
        pHighIdx = CInt(SpecialFunctions.Minimum(pRow1, pM))
        pLogTheta = Log(pTheta)
        pTailSum = 0
        pTotal = 0

        ' pMax starts from the endpoint binomial terms (clamped to at least 0) and is then raised
        ' to the largest full log-term. Subtracting it before Exp keeps the largest term at 1 and
        ' avoids overflow.
        pFirstMax = SpecialFunctions.Maximum(LogCombination(pRow1, pLow), LogCombination(pRow2, pM - pLow))
        pMax = SpecialFunctions.Maximum(LogCombination(pRow2, pM - pHighIdx), LogCombination(pRow1, pHighIdx))
        pMax = SpecialFunctions.Maximum(pFirstMax, pMax)
        If pMax < 0 Then pMax = 0

        For r = pLow To pHighIdx
            X = r
            pLogTerm = LogCombination(pRow1, X) + LogCombination(pRow2, pM - X) + X * pLogTheta
            pMax = SpecialFunctions.Maximum(pLogTerm, pMax)
        Next r

        For r = pLow To pHighIdx
            X = r
            pLogTerm = LogCombination(pRow1, X) + LogCombination(pRow2, pM - X) + X * pLogTheta
            pTerm = Exp(pLogTerm - pMax)
            pTotal = pTotal + pTerm
            ' After a swap, r <= swapped observed means original count >= observed. Both tails
            ' therefore keep their meaning in the original orientation.
            If pOdds.Tail = 0 Then
                If pFlip = 0 Then
                    If r >= pObs Then pTailSum = pTailSum + pTerm
                Else
                    If r <= pObs Then pTailSum = pTailSum + pTerm
                End If
            Else
                If pFlip = 1 Then
                    If r >= pObs Then pTailSum = pTailSum + pTerm
                Else
                    If r <= pObs Then pTailSum = pTailSum + pTerm
                End If
            End If
        Next r

        ' The tail is normalised by the total of all terms, so the common scale factor exp(pMax)
        ' cancels.
        If pTotal > 0 Then
            pOdds.Prob = pTailSum / pTotal
        Else
            pOdds.Prob = 0
        End If
    End Sub

    ''' <summary>
    ''' Returns Log(n choose k) as Log(n!) - Log(k!) - Log((n-k)!) from the cached table, growing it
    ''' to n first. Example: n = 5, k = 2 gives Log(10) ≈ 2.303. Any k &lt;= 0 or k &gt;= n returns
    ''' 0, and both arguments are rounded by CInt.
    ''' </summary>
    Public Function LogCombination(ByRef pN As Double, ByRef pK As Double) As Double
        Dim k As Integer
        Dim n As Integer
        Dim pResult As Double

        n = CInt(pN)
        k = CInt(pK)
        pResult = 0
        If k > 0 Then
            If k < n Then
                Call EnsureLogTable(n)
                pResult = AppGlobals.ReferenceValues(n) - AppGlobals.ReferenceValues(k) - AppGlobals.ReferenceValues(n - k)
            End If
        End If
        LogCombination = pResult
    End Function

    ''' <summary>
    ''' Integrates EvaluateIntegrand over pParams.Low..High with RefineIntegral, which triples the
    ''' midpoint grid each level. It extrapolates the last five estimates to zero step size and
    ''' stops when the error estimate is within RelTolerance of the result.
    ''' </summary>
    Public Function IntegrateDensity(ByRef pParams As PassStructures.SampleParams) As Double
        Dim pErr As Double
        Dim pEst As Double
        Dim h() As Double
        Dim j As Integer
        Dim nLevels As Integer
        Dim k As Integer
        Dim km As Integer
        Dim s() As Double

        nLevels = pParams.MaxLevels + 1
        ' Five levels feed each extrapolation, so checking starts at level 6 using levels j-4 to
        ' j.
        k = 5
        km = k - 1
        ReDim h(nLevels)
        ReDim s(nLevels)
        h(1) = 1

        For j = 1 To pParams.MaxLevels
            Call RefineIntegral(j, s(j), pParams)
            If j > k Then
                Call PolynomialExtrapolate(j - km - 1, h, s, k, 0.0#, pEst, pErr)
                If Abs(pErr) <= pParams.RelTolerance * Abs(pEst) Then
                    IntegrateDensity = pEst
                    Exit Function
                End If
            End If
            ' s(j+1) is seeded with s(j) because RefineIntegral refines its s argument in place
            ' from the previous level's value.
            s(j + 1) = s(j)
            ' Tripling the grid divides the step by 3. The midpoint error shrinks with the square
            ' of the step, so the extrapolation abscissa is divided by 9.
            h(j + 1) = h(j) / 9
        Next j

        ' Without convergence the last extrapolation is returned. If MaxLevels is 5 or less, no
        ' extrapolation ran and the result is 0.
        IntegrateDensity = pEst
    End Function

    ''' <summary>
    ''' Evaluates the integrand chosen by DensityType: 1 is a density term alone, 2 multiplies it by
    ''' NormalCdf(Alpha + Beta*X), and 3 uses a density with mean Mean and spread StdDev times a
    ''' normal tail at Mean2 and StdDev2. Any other type gives 0.
    ''' </summary>
    Public Function EvaluateIntegrand(ByRef X As Double, ByRef pParams As PassStructures.SampleParams) As Double
        Dim pCdf As Double
        Dim pDensity As Double
        Dim pValue As Double

        Select Case pParams.DensityType
            Case 1
                pValue = SpecialFunctions2.NormalDensityScaled(X, 0, 1)
            Case 2
                pDensity = SpecialFunctions2.NormalDensityScaled(X, 0, 1)
                pCdf = SpecialFunctions2.NormalCdf(pParams.Alpha + pParams.Beta * X)
                pValue = pDensity * pCdf
            Case 3
                ' Dividing by StdDev rescales the standardised density term to the variable X.
                pDensity = SpecialFunctions2.NormalDensityScaled((pParams.Mean - X) / pParams.StdDev, 0, 1)
                pCdf = SpecialFunctions2.NormalCdf((pParams.Mean2 - X) / pParams.StdDev2)
                pValue = pDensity * pCdf / pParams.StdDev
        End Select

        EvaluateIntegrand = pValue
    End Function

    ''' <summary>
    ''' Uses Neville's polynomial interpolation through the n points xa and ya starting at index
    ''' pOffset+1, and evaluates at X. Y is the estimate and dy is the last correction added, which
    ''' callers use as the error estimate.
    ''' </summary>
    Public Sub PolynomialExtrapolate(ByRef pOffset As Integer, ByRef xa() As Double, ByRef ya() As Double, ByRef n As Integer, ByRef X As Double, ByRef Y As Double, ByRef dy As Double)
        Dim c() As Double
        Dim d() As Double
        Dim den As Double
        Dim dif As Double
        Dim dift As Double
        Dim ho As Double
        Dim hp As Double
        Dim i As Integer
        Dim m As Integer
        Dim nmax As Integer
        Dim ns As Integer
        Dim w As Double

        ' The work arrays are sized 10, so n must not exceed 10.
        nmax = 10
        ReDim c(nmax)
        ReDim d(nmax)
        ns = 1
        ' The tableau starts from the point nearest X, so corrections stay small.
        dif = Abs(X - xa(1 + pOffset))

        For i = 1 To n
            dift = Abs(X - xa(i + pOffset))
            If dift < dif Then
                ns = i
                dif = dift
            End If
            c(i) = ya(i + pOffset)
            d(i) = ya(i + pOffset)
        Next i

        Y = ya(ns + pOffset)
        ns = ns - 1

        For m = 1 To n - 1
            For i = 1 To n - m
                ho = xa(i + pOffset) - X
                hp = xa(i + m + pOffset) - X
                w = c(i + 1) - d(i)
                den = ho - hp
                ' With strictly decreasing abscissae, as in IntegrateDensity, ho - hp is always
                ' positive.
                If den > 0 Then
                    den = w / den
                End If
                d(i) = hp * den
                c(i) = ho * den
            Next i
            ' Whether the next correction comes from c or d depends on whether the path is below
            ' the middle of the remaining tableau. Keeping the path central keeps the error
            ' estimate representative.
            If (ns + ns) < (n - m) Then
                dy = c(ns + 1)
            Else
                dy = d(ns)
                ns = ns - 1
            End If
            Y = Y + dy
        Next m
    End Sub

    ''' <summary>
    ''' Computes the n-th level of the midpoint rule over Low..High. Level 1 is one midpoint, and
    ''' each later level triples the point count while reusing the previous s. Levels must therefore
    ''' be called in order 1, 2, 3, … with s carried over.
    ''' </summary>
    Public Sub RefineIntegral(ByRef n As Integer, ByRef s As Double, ByRef pParams As PassStructures.SampleParams)
        Dim ddel As Double
        Dim del As Double
        Dim it As Integer
        Dim j As Integer
        Dim pSum As Double
        Dim tnm As Double
        Dim pFunc As Double
        Dim X As Double

        If n = 1 Then
            pFunc = EvaluateIntegrand((pParams.Low + pParams.High) / 2, pParams)
            s = (pParams.High - pParams.Low) * pFunc
        Else
            ' Level n adds 2 * 3^(n-2) new points. Example: at n = 2, del is a third of the width,
            ' and the points at Low + del/2 and Low + 5*del/2 are the midpoints of the outer
            ' thirds. The old midpoint already serves the middle third.
            it = CInt(3 ^ (n - 2))
            tnm = it
            del = (pParams.High - pParams.Low) / (3 * tnm)
            ddel = del + del
            X = pParams.Low + del / 2
            pSum = 0
            For j = 1 To it
                pFunc = EvaluateIntegrand(X, pParams)
                pSum = pSum + pFunc
                X = X + ddel
                pFunc = EvaluateIntegrand(X, pParams)
                pSum = pSum + pFunc
                X = X + del
            Next j
            ' The old sum and the new points are combined as an average over all 3^(n-1) midpoints
            ' times the width.
            s = (s + (pParams.High - pParams.Low) * pSum / tnm) / 3
        End If
    End Sub
End Module
End Namespace
