' Provides numerical routines for special functions. They cover a paired three-term recurrence
' whose state is carried between calls in a SAVE array, power and asymptotic series for the
' order-0 and order-1 Struve functions, e^z·E1(z) for complex z, and integer-order Bessel
' functions J and Y. STRVE calls DYBES for large arguments. DJBES and DYBES both run Miller's
' backward recurrence and normalize it with a sum rule. Their failures are appended to ErrorRcd
' and signalled by returning 0 or -1E+75 instead of throwing.
Imports System.Math
Imports System.Numerics
Partial Public Class Main_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Forward recurrence for P and Q; state lives in SAVE(4,1..4) of the array given (Me.SAVE by default), so call with N = 0, 1, 2, ...
    ''' in order for one X. A skipped or repeated N builds on stale values.
    ''' </summary>
    Sub PQCAL(ByVal N As Object, ByVal X As Object, ByRef PN As Object, ByRef QN As Object, Optional ByVal SAVE As Double(,) = Nothing)
        If SAVE Is Nothing Then SAVE = Me.SAVE
        Dim PN0(2), PN1, QN0(2), QN1 As Double
        PN0(1) = SAVE(4, 1)
        PN0(2) = SAVE(4, 2)
        QN0(1) = SAVE(4, 3)
        QN0(2) = SAVE(4, 4)
        If (N = 0) Then
            PN0(1) = 1
            QN0(1) = 1
            PN = PN0(1)
            QN = QN0(1)
            SAVE(4, 1) = PN0(1)
            SAVE(4, 3) = QN0(1)
        ElseIf (N = 1) Then
            ' N = 1 leaves SAVE(4,1) and SAVE(4,3) as the N = 0 call wrote them, because the N = 2
            ' step needs them as the older pair.
            PN0(2) = X
            QN0(2) = X * 3.0
            PN = PN0(2)
            QN = QN0(2)
            SAVE(4, 2) = PN0(2)
            SAVE(4, 4) = QN0(2)
        Else
            Dim K As Double
            K = N
            ' For X = 0.5: P0 = 1 and P1 = 0.5, so N = 2 gives P2 = 3·0.5·0.5 − 1·1 = −0.25.
            ' Likewise Q1 = 1.5 gives Q2 = 5·0.5·1.5 − 1·3·1 = 0.75.
            PN1 = (2 * K - 1) * X * PN0(2) - (K - 1) ^ 2 * PN0(1)
            QN1 = (2 * K + 1) * X * QN0(2) - (K - 1) * (K + 1) * QN0(1)
            ' The window slides so that SAVE ends up holding orders N−1 and N, which are exactly
            ' what the call for N+1 reads.
            PN0(1) = PN0(2)
            QN0(1) = QN0(2)
            PN0(2) = PN1
            QN0(2) = QN1
            PN = PN1
            QN = QN1
            SAVE(4, 1) = PN0(1)
            SAVE(4, 2) = PN0(2)
            SAVE(4, 3) = QN0(1)
            SAVE(4, 4) = QN0(2)
        End If
    End Sub

    ' The same recurrence on the state of the parallel chains R2..R4, each on its own SAVE_Rn.
    Sub PQCAL_R2(ByVal N, ByVal X, ByRef PN, ByRef QN)
        PQCAL(N, X, PN, QN, SAVE_R2)
    End Sub

    Sub PQCAL_R3(ByVal N, ByVal X, ByRef PN, ByRef QN)
        PQCAL(N, X, PN, QN, SAVE_R3)
    End Sub

    Sub PQCAL_R4(ByVal N, ByVal X, ByRef PN, ByRef QN)
        PQCAL(N, X, PN, QN, SAVE_R4)
    End Sub

    Sub STRVE(ByRef X0, ByRef H0, ByRef H1)
        Dim H0S, H1S, S0, S1, S2, RP, NS As Double
        RP = 1.5707963267949
        ' A zero argument returns zero for both outputs, which matches the value both series give
        ' at the origin.
        If (X0 <> 0.0) Then
        Else
            H0 = 0.0
            H1 = 0.0
            Exit Sub
        End If
        Dim X As Double
        Dim X2, R, R0 As Double
        Dim DY0, DY1 As Double
        X = Abs(X0)
        X2 = X * X
        If (X >= 25) Then GoTo 5
        ' Power series: the H0 terms are x, −x³/3², x⁵/(3²·5²), …, and the H1 terms are x²/3,
        ' −x⁴/(3·5), …. Each term comes from the previous one through the R0 and R factors.
        S0 = X
        S1 = X2 / 3
        NS = 2
        H0 = S0
        H1 = S1

Continue1:
        S2 = NS
        R0 = S2 + 1
        R = S2 + 3
        S0 = -S0 * X2 / (R0 * R0)
        S1 = -S1 * X2 / (R0 * R)
        H0 = H0 + S0
        H1 = H1 + S1
        NS = NS + 2
        H0S = Abs(S0)
        H1S = Abs(S1)
        R = Max(H0S, H1S)
        ' Summing stops once the larger of the two latest term magnitudes drops to 1E-8 or below.
        If (R > (0.00000001)) Then GoTo Continue1
        ' RP is π/2, so dividing by it applies the series' 2/π factor.
        H0 = H0 / RP
        H1 = H1 / RP
        GoTo 6

5:
        ' For X ≥ 25 the asymptotic series gives H − Y instead. The H0 part runs 1/x − 1/x³ + 9/x⁵
        ' …, and the H1 part runs 1/x² − 3/x⁴ …, with its leading 1 added later.
        S0 = 1 / X
        S1 = 1 / X2
        NS = 2
        H0 = S0
        H1 = S1

Continue2:
        S2 = NS
        R0 = S2 - 1
        R = S2 + 1
        S0 = -S0 * R0 * R0 / X2
        S1 = -S1 * R0 * R / X2
        H0 = H0 + S0
        H1 = H1 + S1

        NS = NS + 2
        H0S = Abs(S0)
        H1S = Abs(S1)
        R = Max(H0S, H1S)
        If (R > (0.00000001)) Then GoTo Continue2
        DY0 = DYBES(0, X)
        DY1 = DYBES(1, X)
        ' The Bessel Y values come back in from DYBES, and H1 also gets the constant 1 that was
        ' left out of its series.
        H0 = H0 / RP + DY0
        H1 = (H1 + 1.0) / RP + DY1
6:
        ' H0 is odd in its argument and H1 is even, so only H0 changes sign for a negative input.
        If (X0 < 0.0) Then H0 = -H0
    End Sub

    Sub EZE1Z(ByVal XX, ByVal YY, ByRef EC, ByRef ES)
        PI = 3.14159265358979
        Dim XP, XQ, XW, XR, XR0, XRP, XP0, XQ0 As Double
        Const EL = 0.5772156649015
        Dim X, Y, R5 As Double
        X = XX
        ' The work is done for |Y|, and the sign of ES is flipped at each exit, using f(conj z) =
        ' conj f(z).
        Y = Abs(YY)
        Dim PPI, PIX As Double
        Dim CC, CS As Double
        Dim IK, NN, K As Integer
        R5 = Sqrt(X * X + Y * Y)
        XP = Atan2(Y, X)
        If Not R5 > 25 Then GoTo 1

        ' For |z| > 25 the asymptotic series Σ(−1)^k k!/z^(k+1) is used, with its first term 1/z
        ' split into cosine and sine parts.
        PPI = -1 / R5
        CC = PPI * Cos(XP)
        CS = PPI * Sin(XP)
        For IK = 2 To 100
            PIX = -PPI / R5 * (IK - 1)
            If (CS = 0) Then GoTo 11
            If Abs(PIX / CS) <= -80 Then GoTo 11
            GoTo 2

11:
            If (CC = 0) Then GoTo 2
            If Abs(PIX / CC) <= (0.00000001) Then GoTo 4

2:
            ' The series is asymptotic, so it is cut off as soon as the next term's magnitude
            ' would exceed the previous one.
            If Abs(PPI) < Abs(PIX) Then GoTo 4
            PPI = PIX
            CC = CC + PPI * Cos(XP * IK)
            CS = CS + PPI * Sin(XP * IK)
        Next

4:
        EC = -CC
        ES = CS

        ' On the negative real axis (phase ≈ π), the imaginary part is set to −π·e^X.
        If Abs(PI - Abs(XP)) < (0.0000000001) Then ES = -PI * Exp(X)

        If (YY < 0.0) Then ES = -ES
        Exit Sub


1:
        If Not ((X > 0) And (R5 > 8)) Then GoTo 8
10:
        ' The continued fraction is evaluated bottom-up from depth 10. The final pass with
        ' coefficient 1 gives ZW, and the result is 1/ZW.
        Dim ZR, ZW, ZR0, ZR1 As Complex
        ZR = New Complex(X, Y)
        ZR0 = New Complex(1, 0)
        ZR1 = New Complex(10, 0)
        ZW = ZR + (ZR1) / (ZR0 + ZR1 / ZR)

        For NN = 1 To 9
            ZR1 = New Complex((10 - NN), 0)
            ZW = ZR + (ZR1) / (ZR0 + ZR1 / ZW)
        Next NN

        ZR1 = ZR0 / ZW
        EC = ZR1.Real
        ES = ZR1.Imaginary
        If (YY < 0.0) Then ES = -ES
        Exit Sub


8:
        If (X <= 0) And (Y > 10) Then GoTo 10


5:
        ' Power series for E1(z) = −γ − ln z − Σ(−z)^k/(k·k!), taken in polar form. XQ holds the
        ' real part and XW the imaginary part, with the k = 1 term already included.
        XQ = -EL - Log(R5) + R5 * Cos(XP)
        XW = -XP + R5 * Sin(XP)
        XR = -R5
        For K = 2 To 100
            XR0 = K
            XRP = XP * XR0
            XR = -XR * R5 * (XR0 - 1) / XR0 / XR0
            XQ = XQ - XR * Cos(XRP)
            XW = XW - XR * Sin(XRP)
            If (K = 100) Then GoTo 3
            If (XW = 0) Then GoTo 7
            ' Stopping needs the term to be small relative to XW (or XW to be zero) and also
            ' relative to XQ, or else K must reach 100.
            If Abs(XR / XW) <= (0.00000001) Then GoTo 7
            GoTo 9

7:
            If Abs(XR / XQ) <= (0.00000001) Then GoTo 3
9:
        Next K

3:
        ' The result is multiplied by e^z = e^X(cos Y + i sin Y) so that all three branches return
        ' e^z·E1(z).
        XP0 = Exp(X) * Cos(Y)
        XQ0 = Exp(X) * Sin(Y)
        EC = XP0 * XQ - XQ0 * XW
        ES = XP0 * XW + XQ0 * XQ
        If (YY < 0.0) Then ES = -ES

    End Sub

    Public Function DJBES(ByVal N, ByVal X)  'BASIC FUNCTION TO CALCULATE BESSEL FUNC -J(N,X)

        Dim DJ0, JN As Double
        Const BIGNO As Double = 1.0E+55
        Dim BIGNI As Double
        Dim ONE As Double = 1
        BIGNI = 1.0E-55 '1/BIGNO
        Dim J0, J1, J2, J3 As Double
        Dim R As Double
        Dim NA, K, L As Integer
        Dim XA, M As Double
        NA = Abs(N)
        XA = Abs(X)

        ' Orders or arguments of 30000 or more are logged as inaccurate and return 0.
        If (NA - 30000 >= 0) Then GoTo 24

        If XA - 10 >= 0 Then GoTo 10
        If Not (XA - 1 <= 0) Then GoTo 12
        If XA - 0.00002 <= 0 Then GoTo 11
        GoTo 13

10:
        If XA - 100 < 0 Then GoTo 20
        If XA - 30000 >= 0 Then GoTo 24
        GoTo 30

11:
        ' For |X| ≤ 2E-5 the code uses (X/2)^n/n!·(1 − (X/2)²/(n+1)). After the loop J3 equals
        ' n+1.
        J2 = 0.5 * X
        If (NA = 0) Then
            DJBES = ONE - J2 * J2
            Exit Function
        End If

        If (XA <= 1.0E-77) Then GoTo 16

        J3 = ONE
        J0 = ONE
        For K = 1 To NA
            ' If the partial product would fall below about 1E-77, the result is returned as 0
            ' instead of underflowing.
            If (Abs(J0) <= 1.0E-77 * Abs(J3 / J2)) Then GoTo 16
            J0 = J0 * J2 / J3
            J3 = J3 + ONE
        Next K
        DJ0 = J0 * (ONE - J2 * J2 / J3)

15:
        ' J of order −n equals (−1)^n times J of order n, so the result is negated only for
        ' negative odd orders.
        If (N >= 0) Then GoTo 17
        If ((NA Mod 2) = 0) Then GoTo 17
        DJBES = -DJ0                          'This returns the value for Negative orders
        Exit Function

17:
        DJBES = DJ0
        Exit Function

16:
        DJBES = 0.0
        Exit Function

12:
        ' L sets how many orders above max(n, |X|) the backward recurrence starts. Larger
        ' arguments need more margin.
        L = CInt(1.4 * XA + 14)
        GoTo 14

13:
        L = 14
        GoTo 14

20:
        L = CInt(0.27 * XA + 27)
        GoTo 14

30:
        L = CInt(0.073 * XA + 47)

14:
        ' Example: X = 5, n = 2 gives L = 21 and M = 26, bumped to 27. The recurrence J(k−1) =
        ' (2k/X)J(k) − J(k+1) then runs down from a tiny seed, two orders per pass, and sums the
        ' even orders into R.
        J2 = 2.0 / X
        M = Max(NA, CInt(XA)) + L
        J0 = 0
        J1 = 1.0E-75
        R = 0
        If (M Mod 2 = 0) Then M = M + 1
        Dim D8 As Double
        For D8 = 1 To M Step 2
            K = CInt(M - D8 + 1)
            J3 = (K + 1) * J1 * J2 - J0
            If (NA - K = 0) Then JN = J3
            K = K - 1
            J0 = J1
            J1 = J3
            J3 = (K + 1) * J1 * J2 - J0
            If (NA - K = 0) Then JN = J3
            R = R + J3
            ' Near 1E+55 every carried value is scaled down together, so the ratio JN/R stays the
            ' same. JN is scaled only after it has been captured, that is, once K ≤ NA.
            If (Abs(R) - BIGNO >= 0) Then
                J3 = J3 * BIGNI
                J1 = J1 * BIGNI
                R = R * BIGNI
                If (NA - K >= 0) Then JN = JN * BIGNI
            End If
            J0 = J1
            J1 = J3
        Next D8
        ' The sum rule J0 + 2·ΣJ(2k) = 1 normalizes the unscaled values. J3 here is the order-0
        ' value.
        R = R + R - J3
        DJ0 = JN / R
        GoTo 15

24:
        ErrorRcd &= vbCrLf & Space(5) & "THE VALUE OF DJBES IS NOT ACCURATE, N=" & Format(N, "#######") _
                & " , X=" & Format(X, "#######.0000000000000000") & vbCrLf
        GoTo 16

    End Function

    Private Function DYBES(ByVal N, ByVal X)   'BASIC FUNCTION TO CALCULATE BESSEL FUNC -Y(N,X)

        Const BIGNO As Double = 1.0E+55
        Dim BIGNI As Double
        Dim PI, Y, TOX, MM, BJM, BJ, BK, G, T, P, Q, H, R, J, ANS As Double
        Dim BY0, BY1, BY2, [LOOP] As Double
        Dim NA, M, K As Integer

        If (X <= 0) Then GoTo 2000
        PI = 0.6366197723675814       '2/PI
        Y = 0.5772156649015329        'GMN
        BIGNI = 1.0E-55    '1/BIGNO
        NA = Abs(N)
        If (NA - 30000 >= 0) Then GoTo 3000
        If (X - 30000.0 >= 0) Then GoTo 3000
        TOX = 2.0 / X
        If (X - 100.0 >= 0) Then
            MM = 1.073 * X + 47.0
        ElseIf (X - 10.0 >= 0) Then
            MM = 1.27 * X + 28.0
        ElseIf (X - 1.0 >= 0) Then
            MM = 2.4 * X + 15.0
        ElseIf (X - 0.1 >= 0) Then
            MM = 17
        Else
            If (X - 0.00002 <= 0) Then GoTo 1000
            MM = 10
        End If
        BJM = 0
        BJ = 1.0E-75
        G = 0
        T = 0
        ' M is rounded up to a multiple of 4. For X = 5, MM = 27 gives M = 28 and J = 14.
        M = CInt(MM + 4 - MM Mod 4)
        J = M / 2
700:
        ' Each pass steps down four orders. The even orders go into G for normalization and into T
        ' with alternating signs divided by k, which the Y0 formula needs.
        BK = M * BJ * TOX - BJM
        BJM = (M - 1) * BK * TOX - BJ
        J = J - 1
        T = T + BJM / J
        G = G + BJM
        If (Abs(G) - BIGNO >= 0) Then
            BK = BK * BIGNI
            BJM = BJM * BIGNI
            G = G * BIGNI
            T = T * BIGNI
        End If
        BJ = (M - 2) * BJM * TOX - BK
        BK = (M - 3) * BJ * TOX - BJM
        If (M - 4 = 0) Then GoTo 703
        J = J - 1
        T = T - BK / J
        G = G + BK
        If (Abs(G) - BIGNO >= 0) Then
            BK = BK * BIGNI
            BJ = BJ * BIGNI
            G = G * BIGNI
            T = T * BIGNI
        End If
        BJM = BJ
        BJ = BK
        M = M - 4
        GoTo 700

703:
        ' At M = 4, BK is order 0 and BJ is order 1. Normalizing gives P = J0 and Q = J1.
        G = G + G + BK
        P = BK / G
        Q = BJ / G
        T = T / G
        ' Y0 = (2/π)[J0·(γ + ln(X/2)) + 2T]. PI here holds 2/π.
        BY0 = (P * (Y - Log(TOX)) + T + T) * PI
        If (NA = 0) Then GoTo 2001
        ' The Wronskian J1·Y0 − J0·Y1 = 2/(πX) gives Y1 without a separate series.
        BY1 = (Q * BY0 - 0.5 * PI * TOX) / P
        If (NA - 1 = 0) Then GoTo 2006
        For K = 2 To NA
            ' Upward recurrence is used for Y. When BY1 is very negative the step is computed
            ' scaled by 1E-10, and a still-huge result is reported as overflow.
            If (BY1 + 1.0E+65 <= 0.0) Then
                H = BY1 * 1.0 * 1.0E-10
                BY2 = (K - 1) * H * TOX - BY0 * 1.0 * 1.0E-10
                If (Abs(BY2) >= 1.0E+65) Then GoTo 3001
                BY2 = BY2 * 1.0 * 1.0E+10
            Else
                BY2 = (K - 1) * BY1 * TOX - BY0
            End If
            BY0 = BY1
            BY1 = BY2
        Next K
2008:
        ANS = BY2
        GoTo 2002
2006:
        ANS = BY1
2002:
        ' Y of order −n equals (−1)^n times Y of order n.
        If (N >= 0) Then GoTo 2003
        If (N Mod 2 = 0) Then GoTo 2003
        DYBES = -ANS
        Exit Function
2003:
        DYBES = ANS
        Exit Function
2001:
        DYBES = BY0
        Exit Function

1000:
        H = Log(TOX)
        ' Small-argument forms: BY0 from ln(2/X), with J0 ≈ 1 − (X/2)² and J1 ≈ (X/2)(1 −
        ' (X/2)²/2) fed into the same Wronskian.
        BY0 = (Y - H + (H + 1 - Y) / TOX ^ 2) * PI
        If (NA = 0) Then GoTo 2001
        R = 1 / TOX
        P = 1 - R * R
        Q = (1 - 0.5 * R * R) * R
        BY1 = (Q * BY0 - 0.5 * PI * TOX) / P
        If (NA - 1 = 0) Then GoTo 2006
        [LOOP] = 149.668025 / CSng(H)
        ' Orders at or beyond a limit that shrinks as ln(2/X) grows are reported as overflow
        ' before the recurrence runs.
        If (NA - [LOOP] >= 0) Then GoTo 3001
        For K = 2 To NA
            BY2 = (K - 1) * BY1 * TOX - BY0
            BY0 = BY1
            BY1 = BY2
        Next K
        GoTo 2008

3001:
        ErrorRcd &= vbCrLf & "THE VALUE OF DYBES IS OVERFLOW. N=" & Format(N, "#######") _
               & " , X=" & Format(X, "#######.0000000000000000") & vbCrLf
        DYBES = -1.0E+75
        Exit Function

2000:
        ErrorRcd &= vbCrLf & "THE ARGUMENT OF DYBES IS INVALID. N=" & Format(N, "#######") _
               & " , X=" & Format(X, "#######.0000000000000000") & vbCrLf
        DYBES = -1.0E+75
        Exit Function
3000:
        ErrorRcd &= vbCrLf & "THE VALUE OF DYBES IS NOT ACCURATE. N=" & Format(N, "#######") _
               & " , X=" & Format(X, "#######.0000000000000000") & vbCrLf
        DYBES = 0.0
        Exit Function

    End Function


End Class
