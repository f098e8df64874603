' Three numeric routines. ComputeBoundaryProbabilities builds weights over counts 1..N from a
' two-state model set by THETA, PI and RHO, and turns their moments into a two-sided normal
' probability (PROB) and its complement (SIGLEV). ComputeCriticalValue turns a two-sided level
' into a positive normal critical value. LoadParameterSet reads one column of a parameter table
' and resets the counters and best-value trackers.
Option Strict Off
Option Explicit On
Namespace Charting
Module PassageCalculator
	
	Public Sub ComputeBoundaryProbabilities(ByRef THETA As Double, ByRef PI As Double, ByRef RHO As Double, ByRef N As Double, ByRef MU As Double, ByRef Z As Double, ByRef SIGLEV As Double, ByRef PROB As Double, ByRef MCC As SampleSizeTypes.PASSMCCType)
        ' RHO is ByRef, so clamping ±1 to AppGlobals.NearOne also changes the caller's variable.
        If RHO = 1 Then RHO = AppGlobals.NearOne
        If RHO = -1 Then RHO = -AppGlobals.NearOne
        Dim INTPI, ONEMP, THETAPI, T1OT, SQR34T As Double
        Dim ALPHHAT, BETAHAT, ALPIHA, ALPIHA1, BETA, BETAHAT1, T1OT1, ALPHA As Double
        ONEMP = 1.0# - PI
        THETAPI = THETA * PI + ONEMP
        T1OT = THETA - 1.0#
        INTPI = T1OT * T1OT * PI * ONEMP * RHO * RHO
        SQR34T = System.Math.Sqrt(RHO * RHO * T1OT * T1OT + 4.0# * THETA)
        ALPHA = 2.0# * THETA * PI * THETAPI + INTPI - T1OT * PI * ONEMP * RHO * SQR34T
        ALPHA = ALPHA / (2.0# * (THETAPI * THETAPI + INTPI))
        ALPIHA = 1.0# - ALPHA
        BETA = PI + RHO * System.Math.Sqrt(ALPIHA * PI * ONEMP / ALPHA)
        ALPIHA1 = PI - RHO * System.Math.Sqrt(ALPHA * PI * ONEMP / ALPIHA)
        T1OT1 = 1.0# - BETA
        BETAHAT1 = 1.0# - ALPIHA1
        ALPHHAT = 1.0#
        ' ALPHHAT and BETAHAT hold C(N,X-1) and C(N,X) at step X; for N=3, BETAHAT runs 3, 3, 1,
        ' 0.
        BETAHAT = N

        ' Slots 1..N are used and slot 0 is left empty.
        Dim TheObjArray_1(CInt(N)) As Object
        Dim X As Double
        Dim K As Integer
        For X = 1.0# To N
            K = CInt(X)
            TheObjArray_1(K) = MU * (ALPHA * ALPHHAT * BETA ^ (X - 1.0#) * T1OT1 ^ (N - X + 1.0#) + ALPIHA * BETAHAT * ALPIHA1 ^ X * BETAHAT1 ^ (N - X))
            ALPHHAT = BETAHAT
            ' The next coefficient comes from C(N,X+1) = C(N,X)·(N-X)/(X+1).
            BETAHAT = BETAHAT * (N - X) / (X + 1.0#)
        Next

        Dim P, XBAR, SUMX1, SUMX2, SUMX3, K1, K2 As Double
        Dim LAMBDA1, LAMBDA2, P1LAMBD, P2LAMBD As Double
        P = 0.0#
        For X = 1.0# To N
            P = P + X * TheObjArray_1(X)
        Next
        XBAR = 1.0# / (N + 1.0#) * P

        P = 0.0#
        For X = 1.0# To N
            P = P + X * TheObjArray_1(X) * (N - X + 1.0#)
        Next
        ' K1, the root of SUMX2, scales Z into the half-width of the interval.
        SUMX2 = 1.0# / (N + 1.0#) ^ 2 * P

        K1 = System.Math.Sqrt(SUMX2)
        P = 0.0#
        For X = 1.0# To N
            P = P + TheObjArray_1(X)
        Next
        SUMX3 = 0.0#
        For X = 1.0# To N
            SUMX3 = SUMX3 + X * TheObjArray_1(X) * THETA * (N - X + 1.0#) / (X * THETA + N - X + 1.0#) ^ 2
        Next
        ' K2 is the standard deviation that LAMBDA1 and LAMBDA2 divide by.
        K2 = System.Math.Sqrt(SUMX3)
        SUMX1 = 0.0#
        For X = 1.0# To N
            SUMX1 = SUMX1 + X * TheObjArray_1(X) * THETA / (X * THETA + N - X + 1.0#)
        Next
        LAMBDA1 = (XBAR - SUMX1 - Z * K1) / K2
        LAMBDA2 = (XBAR - SUMX1 + Z * K1) / K2
        P1LAMBD = SpecialFunctions2.NormalCdf(LAMBDA1)

        P2LAMBD = SpecialFunctions2.NormalCdf(LAMBDA2)
        ' With Z and K2 positive, LAMBDA1 < LAMBDA2, so PROB is the mass outside the interval and
        ' SIGLEV the mass inside.
        PROB = P1LAMBD - P2LAMBD + 1.0#
        SIGLEV = 1.0# - PROB

    End Sub

    Public Sub ComputeCriticalValue(ByRef P1 As Double, ByRef Zt As Double, ByRef Z As SampleSizeTypes.PASSMCCType)
        ' Out-of-range levels fall back to 0.05, and the caller's P1 is overwritten.
        If P1 <= 0.0# Or P1 >= 1.0# Then P1 = 0.05
        Dim P As Double
        P = P1 / 2.0#
        ' The level is split across two tails, and the negation makes Zt positive. If the routine
        ' returns the lower-tail quantile, P1 = 0.05 gives about 1.96.
        Zt = -SpecialFunctions2.NormalQuantileIterative(P)

    End Sub


    Public Sub LoadParameterSet(ByRef MCFREQ As Integer, ByRef I As Integer, ByRef J As Integer, ByRef PBEST As Double, ByRef POWBEST As Double, ByRef XMTHE As Double, ByRef XMPHI As Double, ByRef Power As Double, ByRef SIGLEV As Double, ByRef BETA As Double, ByRef PHI(,) As Double, ByRef PTHETA As Double, ByRef ALPHA As Double, ByRef THEPHI As Double, ByRef NPHI2 As Double, ByRef Z As SampleSizeTypes.PASSMCCType)
        MCFREQ = 0
        I = 0
        XMTHE = PHI(1, J)
        ' A non-positive value in row 1 is replaced by 0.1.
        If XMTHE <= 0.0# Then XMTHE = 0.1

        XMPHI = PHI(2, J)
        Power = PHI(3, J)
        SIGLEV = PHI(4, J)
        BETA = PHI(5, J)
        ALPHA = PHI(6, J)
        THEPHI = PHI(7, J)
        NPHI2 = THEPHI

        ' PTHETA is the complement of the row-7 value, which NPHI2 also copies.
        PTHETA = 1.0# - THEPHI
        PBEST = AppGlobals.MinDoubleLimit
        POWBEST = AppGlobals.MinDoubleLimit
    End Sub
End Module
End Namespace
