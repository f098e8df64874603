' Improves one complex root estimate of a polynomial in place using Laguerre's method. Each pass
' evaluates p, p' and p''/2 at the estimate with a Horner loop and stops when |p| falls within a
' rounding-error bound. Otherwise it steps by degree/(G ± sqrt((degree-1)(degree·H − G²))).
' Coefficients are 1-based, with index degree+1 the leading term, and errorFlag is set to 1 only
' when the error bound exceeds 1e15.
Namespace Charting
Partial Module PolynomialRootFinder
    Sub RefineRoot _
    (ByRef imagCoef() As Double, _
     ByRef realCoef() As Double, _
     ByRef degree As Integer, _
     ByRef rootIm As Double, _
     ByRef rootRe As Double, _
     ByRef eps As Double, _
     ByRef polishMode As Integer, _
     ByRef errorFlag As Integer)

        Dim bRe As Double
        Dim bIm As Double
        Dim dRe As Double
        Dim [dIm] As Double
        Dim fRe As Double
        Dim fIm As Double
        Dim tRe As Double
        Dim tIm As Double
        Dim gRe As Double
        Dim gIm As Double
        Dim g2Re As Double
        Dim g2Im As Double
        Dim hRe As Double
        Dim hIm As Double
        Dim tmpRe As Double
        Dim tmpIm As Double
        Dim sqRe As Double
        Dim sqIm As Double
        Dim gpRe As Double
        Dim gpIm As Double
        Dim gmRe As Double
        Dim gmIm As Double
        Dim absGp As Double
        Dim absGm As Double
        Dim dxRe As Double
        Dim dxIm As Double
        Dim newRe As Double
        Dim newIm As Double
        Dim absX As Double
        Dim absDx As Double
        Dim dxOld As Double
        Dim errEst As Double
        Dim relEps As Double
        Dim iter As Integer
        Dim k As Integer
        Dim maxIter As Integer = 100


        ' relEps scales eps down for the residual test. dxOld starts at |x| so that the first step
        ' is compared against the size of the estimate itself.
        relEps = eps * 0.0006
        dxOld = System.Math.Sqrt(rootIm * rootIm + rootRe * rootRe)

        For iter = 1 To maxIter
            bRe = realCoef(degree + 1)
            bIm = imagCoef(degree + 1)
            errEst = System.Math.Sqrt(bIm * bIm + bRe * bRe)
            [dIm] = 0.0#
            dRe = 0.0#
            fIm = 0.0#
            fRe = 0.0#
            absX = System.Math.Sqrt(rootIm * rootIm + rootRe * rootRe)

            ' After each k, b = p(x), d = p'(x) and f = p''(x)/2. errEst grows as |b| +
            ' |x|·errEst, which bounds the rounding accumulated in b.
            For k = degree To 1 Step -1
                MultiplyComplex(rootRe, rootIm, fRe, fIm, tRe, tIm)
                AddComplex(tRe, tIm, dRe, [dIm], fRe, fIm)
                MultiplyComplex(rootRe, rootIm, dRe, [dIm], tRe, tIm)
                AddComplex(tRe, tIm, bRe, bIm, dRe, [dIm])
                MultiplyComplex(rootRe, rootIm, bRe, bIm, tRe, tIm)
                AddComplex(tRe, tIm, realCoef(k), imagCoef(k), bRe, bIm)
                errEst = System.Math.Sqrt(bIm * bIm + bRe * bRe) + absX * errEst
                If errEst > 1.0E+15 Then
                    errorFlag = 1
                    Exit Sub
                End If
            Next

            errEst = relEps * errEst
            ' A residual within the rounding bound counts as a root; this also exits before any
            ' division by b = 0.
            If System.Math.Sqrt(bIm * bIm + bRe * bRe) <= errEst Then
                Exit Sub
            End If

            ' G = p'/p and H = G² − p''/p, because -2f/b equals −p''/p.
            DivideComplex(dRe, [dIm], bRe, bIm, gRe, gIm)
            tRe = gRe
            tIm = gIm
            MultiplyComplex(gRe, gIm, tRe, tIm, g2Re, g2Im)
            tRe = -2.0# * fRe
            tIm = -2.0# * fIm
            DivideComplex(tRe, tIm, bRe, bIm, tmpRe, tmpIm)
            AddComplex(tmpRe, tmpIm, g2Re, g2Im, hRe, hIm)
            tRe = (degree - 1) * (degree * hRe - g2Re)
            tIm = (degree - 1) * (degree * hIm - g2Im)
            SqrtComplex(tRe, tIm, sqRe, sqIm)

            gpRe = gRe + sqRe
            gpIm = gIm + sqIm
            gmRe = gRe - sqRe
            gmIm = gIm - sqIm
            absGp = System.Math.Sqrt(gpRe * gpRe + gpIm * gpIm)
            absGm = System.Math.Sqrt(gmRe * gmRe + gmIm * gmIm)
            ' Choosing the larger-magnitude denominator gives the smaller step. If both are zero,
            ' DivideComplex returns 0, x is unchanged and the next test exits.
            If absGp < absGm Then
                gpRe = gmRe
                gpIm = gmIm
            End If

            tRe = degree
            tIm = 0.0#
            DivideComplex(tRe, tIm, gpRe, gpIm, dxRe, dxIm)
            newRe = rootRe - dxRe
            newIm = rootIm - dxIm
            If rootIm = newIm And rootRe = newRe Then
                Exit Sub
            End If

            rootRe = newRe
            rootIm = newIm
            absDx = System.Math.Sqrt(dxRe * dxRe + dxIm * dxIm)
            ' From iteration 7 on, a step no smaller than the previous one ends the loop, which
            ' stops oscillation at the limit of precision.
            If iter > 6 And absDx >= dxOld Then
                Exit Sub
            End If

            dxOld = absDx
            ' Only polishMode 0 applies the relative step test |dx| < eps·|x|. Other modes run
            ' until there is no change, steps stop shrinking, or 100 iterations pass.
            If polishMode = 0 Then
                If System.Math.Sqrt(dxRe * dxRe + dxIm * dxIm) < eps * System.Math.Sqrt(rootRe * rootRe + rootIm * rootIm) Then
                    Exit Sub
                End If
            End If
        Next
    End Sub
End Module
End Namespace
