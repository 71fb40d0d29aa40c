' Computes two real results R0 and R1 from X and Y. Two special cases handle X or Y near zero;
' otherwise one of four series is chosen by where the point (X, Y) lies. Each series adds terms
' until both increments fall below 1e-7 or a term cap is reached. The sum is then combined with
' values from DJBES, DYBES, STRVE or EZE1Z. FNCAL, UVCAL and IJCAL keep their recurrence state
' between calls in rows 1, 2 and 3 of the shared SAVE array, so each must be called first at its
' start index and then with indices rising by one, as the loops here do.
Imports System.Math

Partial Public Class Main_Form
    Inherits Form


    'RWAVE
    Sub RWAVE(ByRef X, ByRef Y, ByRef R0, ByRef R1)
        PI = 3.14159265358979
        PI05 = PI * 0.5
        Dim ZR, ZI, E1, ER, YR As Double
        Dim D, DD, DR, DI, C, S, CS, SS, AR As Double
        Dim FJ0, FY0, FJ1, FY1, FLY0, FLY1 As Double
        Dim XLL As Double
        Dim T, T0, T1, W0, W1, W2, WL As Double
        Dim RU0, RU1, RV0, RV1 As Double
        Dim K As Integer
        Dim EPS As Double = 1.0E-10
        ' For X at or below 1e-10, a single EZE1Z call is made with the complex argument (-Y,
        ' -EPS), which lies just below the real axis, and R1 is set to zero.
        If (X - EPS <= 0) Then
            ZR = -Y
            ZI = -EPS
            CALL EZE1Z(ZR, ZI, E1, T)
            R0 = E1
            R1 = 0.0
            Exit Sub
        End If

        ' For Y at or below 1e-10 with X positive, no series is needed, only STRVE and DYBES at
        ' orders 0 and 1.
        If (Y - EPS <= 0) Then
            STRVE(X, FLY0, FLY1)
            FY0 = DYBES(0, X)
            FY1 = DYBES(1, X)
            R0 = -PI05 * (FLY0 + FY0)
            R1 = +PI05 * (FLY1 + FY1) - 1.0
            Exit Sub
        End If

        ' Examples: X=2, Y=5 goes to LABEL40 (5>3.4, 2<7.5); X=10, Y=10 has ER≈14.14 and goes to
        ' LABEL70; X=8, Y=4 gives ER≈8.94 and 4>2, so LABEL50; X=8, Y=1 falls through to LABEL60.
        ER = Sqrt(X * X + Y * Y)
        If (Y > 1.7 * X And X < 7.5) Then GoTo LABEL40
        If (ER > 14.0) Then GoTo LABEL70
        If (Y > 0.25 * X) Then GoTo LABEL50
        GoTo LABEL60

LABEL40:
        XLL = -X * X / 4.0
        CALL EZE1Z(-Y, 0.0, D, T)
        ' The index 0 call resets FNCAL's saved row, so the loop's calls at indices 1, 2 and so on
        ' continue one sequence.
        CALL FNCAL(0, Y, DD)
        T0 = DD + D
        T1 = 0.0
        W0 = 1.0
        ' W0 becomes XLL^K/(K!)^2; with X=2, XLL=-1 and W0 runs -1, 0.25, -1/36.
        For K = 1 To 100
            W0 = W0 * XLL / CDbl(K) ^ 2.0
            CALL FNCAL(K, Y, DD)
            DR = W0 * (DD + D)
            DI = DR * CDbl(2 * K) / X

            T0 = T0 + DR
            T1 = T1 + DI


            WL = Math.Max(Math.Abs(DR), Math.Abs(DI))
            If WL < 1.0E-07 Then Exit For
        Next
        R0 = T0
        R1 = T1
        Exit Sub

LABEL50:
        CALL UVCAL(1, X, Y, RU0, RU1, RV0, RV1)
        T0 = RU0 / 2.0 + RU1 / 6.0
        T1 = RV0 / 2.0 + RV1 / 6.0
        ' W1 equals (2K)!: 2, 24, 720. Dividing RU1 by W1 and by (2K+1) gives (2K+1)!, matching
        ' the /2 and /6 in the first term.
        W1 = 2.0
        For K = 2 To 100
            W1 = W1 * (2 * K * (2 * K - 1))
            CALL UVCAL(K, X, Y, RU0, RU1, RV0, RV1)
            DR = RU0 / W1 + RU1 / W1 / (2 * K + 1)
            DI = RV0 / W1 + RV1 / W1 / (2 * K + 1)
            T0 = T0 + DR
            T1 = T1 + DI
            WL = Math.Max(Math.Abs(DR), Math.Abs(DI))
            If WL < 1.0E-07 Then Exit For
        Next
        STRVE(X, FLY0, FLY1)
        FJ0 = DJBES(0, X)
        FY0 = DYBES(0, X)
        FJ1 = DJBES(1, X)
        FY1 = DYBES(1, X)

        AR = -Exp(-Y)
        R0 = AR * (T0 + PI05 * (FY0 + FLY0 * ER / X) + FJ0 * Log((Y + ER) / X))
        R1 = AR * (T1 - PI05 * (FY1 + FLY0 * (Y / X) ^ 2 / ER + FLY1 * ER / X) + ER / X - FJ0 * Y / X / ER - FJ1 * Log((Y + ER) / X))
        Exit Sub

LABEL60:
        YR = X / Y
        CALL IJCAL(0, YR, T0, T1)
        ' W2 becomes Y^K/K!; T1 is divided by Y only once the loop ends.
        W2 = 1.0
        For K = 1 To 100
            W2 = W2 * Y / CDbl(K)
            CALL IJCAL(K, YR, C, S)
            DR = C * W2
            DI = S * W2
            T0 = T0 + DR
            T1 = T1 + DI
            WL = Math.Max(Math.Abs(DR), Math.Abs(DI))
            If WL < 1.0E-07 Then Exit For
        Next
        T1 = T1 / Y
        STRVE(X, FLY0, FLY1)
        FY0 = DYBES(0, X)
        FY1 = DYBES(1, X)
        AR = -1.0 * Exp(-Y)
        R0 = AR * (T0 + PI05 * (FLY0 + FY0))
        R1 = AR * (T1 - PI05 * (FLY1 + FY1) + 1.0)
        Exit Sub

LABEL70:
        YR = Y / ER
        CALL PQCAL(0, YR, C, S)
        ' Within the loop, CS holds ER^(K+1) and SS holds ER^(K+3); this series stops after at
        ' most 50 terms.
        CS = ER
        SS = ER * ER * ER
        T0 = C / CS
        T1 = S / SS
        For K = 1 To 50
            CS = CS * ER
            SS = SS * ER
            CALL PQCAL(K, YR, C, S)
            DR = C / CS
            DI = S / SS
            T0 = T0 + DR
            T1 = T1 + DI
            WL = Math.Max(Math.Abs(DR), Math.Abs(DI))
            If WL < 1.0E-07 Then Exit For
        Next

        FY0 = DYBES(0, X)
        FY1 = DYBES(1, X)
        AR = PI * Exp(-Y)
        R0 = -AR * FY0 - T0
        R1 = (AR * FY1) + T1 * X
    End Sub
    ''' <summary>
    ''' Returns a running sum P. N=0 resets it to 0; N=1 adds Q=1/Y and R=1/Y^2; each later N
    ''' rescales the stored Q and R and adds both. With Y=2, P goes 0, 0.75, then Q=0.25 and R=0.375
    ''' give 1.375.
    ''' </summary>
    Sub FNCAL(ByVal N, ByVal Y, ByRef FNY)

        Dim P, Q, R As Double

        P = SAVE(1, 1)
        Q = SAVE(1, 2)
        R = SAVE(1, 3)

        If (N = 0) Then GoTo LABEL20

        If (N = 1) Then GoTo LABEL10

        Q = Q * CDbl((2 * N - 2) * (2 * N - 3)) / Y / Y
        R = R * CDbl((2 * N - 1) * (2 * N - 2)) / Y / Y
        P = P + Q + R

        GoTo LABEL30

LABEL10:
        Q = 1.0 / Y
        R = 1.0 / Y / Y
        P = P + Q + R

        GoTo LABEL30

LABEL20:
        P = 0.0

LABEL30:
        FNY = P

        SAVE(1, 1) = P
        SAVE(1, 2) = Q
        SAVE(1, 3) = R

    End Sub
    ''' <summary>
    ''' N=1 seeds the values, and there is no N=0 case. Each later N multiplies P0 and P1 by Y^2, so
    ''' P0=Y^(2N-1) and P1=Y^(2N), and updates U and V from the previous values kept in SAVE row 2.
    ''' </summary>
    Sub UVCAL(ByVal N, ByVal X, ByVal Y, ByRef UE, ByRef UO, ByRef VE, ByRef VO)
        Dim P0, P1, P2, Q0, Q2, R, U1, V1, U2, V2 As Double

        P0 = SAVE(2, 1)
        P1 = SAVE(2, 2)
        U1 = SAVE(2, 3)
        U2 = SAVE(2, 4)
        V1 = SAVE(2, 5)
        V2 = SAVE(2, 6)
        R = Math.Sqrt(X * X + Y * Y)

        If (N = 1) Then GoTo LABEL20

        P2 = 2 * N
        Q0 = 2 * N - 1
        Q2 = 2 * N + 1
        P0 = P0 * Y * Y
        P1 = P1 * Y * Y
        V1 = P0 / P2 * X / R - Q0 / P2 * (X * X * V1 + 2.0 * X * U1)
        V2 = P1 / Q2 * X / R - P2 / Q2 * (X * X * V2 + 2.0 * X * U2)
        U1 = P0 / P2 * R - Q0 / P2 * X * X * U1
        U2 = P1 / Q2 * R - P2 / Q2 * X * X * U2

        GoTo LABEL30

LABEL20:
        P0 = Y
        P1 = Y * Y
        U1 = P0 * R / 2.0
        U2 = P1 * R / 3.0
        V1 = P0 * X / R / 2.0
        V2 = P1 * X / R / 3.0

LABEL30:
        UE = U1
        UO = U2
        VE = V1
        VO = V2

        SAVE(2, 1) = P0
        SAVE(2, 2) = P1
        SAVE(2, 3) = U1
        SAVE(2, 4) = U2
        SAVE(2, 5) = V1
        SAVE(2, 6) = V2

    End Sub
    ''' <summary>
    ''' Keeps the two latest orders in slots 1 and 2 of FI and FJ (slot 0 is unused). N=0 and N=1
    ''' seed the slots, and N≥2 builds order N from order N-2 in slot 1, then shifts slot 2 down. X
    ''' must be nonzero for the N=0 logarithm.
    ''' </summary>
    Sub IJCAL(ByVal N, ByVal X, ByRef FIN, ByRef FJN)
        Dim FI(2), FJ(2) As Double
        Dim R2, A, B, D, RN As Double

        FI(1) = SAVE(3, 1)
        FI(2) = SAVE(3, 2)
        FJ(1) = SAVE(3, 3)
        FJ(2) = SAVE(3, 4)
        R2 = X * X
        RN = Math.Sqrt(1.0 + R2)

        If (N = 0) Then GoTo LABEL10

        If (N = 1) Then GoTo LABEL20

        A = N
        B = (RN - R2 * CDbl(N - 1) * FI(1)) / A
        D = X * (1.0 / RN - CDbl(N - 1) * (2.0 * FI(1) + X * FJ(1))) / A

        FI(1) = FI(2)
        FJ(1) = FJ(2)
        FI(2) = B
        FJ(2) = D

        FIN = B
        FJN = D

        GoTo LABEL30

LABEL10:
        FI(1) = Math.Log((1.0 + RN) / X)
        FJ(1) = -1.0 / RN / X

        FIN = FI(1)
        FJN = FJ(1)

        GoTo LABEL30

LABEL20:
        FI(2) = RN - X
        FJ(2) = X / RN - 1.0

        FIN = FI(2)
        FJN = FJ(2)

LABEL30:
        SAVE(3, 1) = FI(1)
        SAVE(3, 2) = FI(2)
        SAVE(3, 3) = FJ(1)
        SAVE(3, 4) = FJ(2)

    End Sub

End Class
