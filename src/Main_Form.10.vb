' RWAVE_R5 computes the pair R0, R1 for a point (X, Y). It handles near-zero X or Y directly, then
' picks one of four series by where the point lies. Each series ends with terms from STRVE_R5,
' DJBES_R5 and DYBES_R5. FNCAL_R5, UVCAL_R5 and IJCAL_R5 each build the next term of a recurrence
' from values kept in their own row of SAVE_R5 (rows 1, 2 and 3). They must therefore be called
' with N rising by one from their starting order for one fixed input, as RWAVE_R5's loops do.
Partial Public Class Main_Form
    Inherits System.Windows.Forms.Form

    Public Sub RWAVE_R5(ByRef X As Object, ByRef Y As Object, ByRef R0 As Object, ByRef R1 As Object)

        PI = 3.14159265358979
        PI05 = PI * 0.5

        Dim S, F, G, NY, NS, E0, P0, Q0, P1, Q1, FN As Double
        Dim H0, H1, BJ0, BJ1, BY0, BY1, EV0, R, Z As Double
        Dim CS, W0, VK, RP, RP1, RP2, EC As Double
        Dim UE, UO, VE, VO, S0, S1 As Double
        Dim K As Integer

        ' Next, the limit and accuracy settings:
        S = 0.0000000001

        ' When X is at or below 1e-10, the routine returns after one EZE1Z_R5 call with negated Y
        ' and S. When Y is at or below 1e-10, it uses only the closing STRVE_R5 and DYBES_R5
        ' terms, so no series runs.
        If (X - S <= 0) Then
            NY = -Y
            NS = -S
            EZE1Z_R5(NY, NS, E0, Q0)
            R0 = E0
            R1 = 0.0
            Return

        ElseIf (Y - S <= 0) Then
            STRVE_R5(X, H0, H1)
            BY0 = DYBES_R5(0, X)
            BY1 = DYBES_R5(1, X)

            R0 = -PI05 * (H0 + BY0)
            R1 = (PI05 * (H1 + BY1)) - 1
            Return

        End If

        R = Math.Sqrt(X * X + Y * Y)

        ' Examples of the branch choice: X=1, Y=3 falls through to the power series; X=10, Y=11
        ' gives R≈14.87 and goes to IK; X=4, Y=2 goes to 18; X=8, Y=1 goes to 19. The first test
        ' wins even when R > 14, e.g. X=1, Y=20.
        If Y > 1.7 * X And X < 7.5 Then
            ' Power series expansion
        ElseIf R > 14 Then
            GoTo IK
        ElseIf Y > 0.25 * X Then
            GoTo 18
        Else
            GoTo 19
        End If

        ' Power series expansion:
        CS = -X * X / 4
        ' P0 is computed once and added to every FN. FNCAL_R5 is called with K = 0, 1, 2, ... in
        ' order because it extends its sum from the values saved at the previous K.
        EZE1Z_R5(-Y, 0.0, P0, Q0)
        FNCAL_R5(0, Y, FN)
        S0 = FN + P0
        S1 = 0

        W0 = 1
        For K = 1 To 100
            ' W0 becomes (-X²/4)^K/(K!)². For example, X=2 gives -1 at K=1 and 0.25 at K=2.
            W0 = W0 * CS / K ^ 2
            FNCAL_R5(K, Y, FN)
            F = W0 * (FN + P0)
            G = F * (2 * K) / X
            S0 = S0 + F
            S1 = S1 + G
            ' Each loop stops once both new terms are below 1e-7. If the limit is reached first,
            ' the partial sums are used as they stand.
            EC = Math.Max(Math.Abs(F), Math.Abs(G))
            ' Check for convergence:
            If EC < 0.0000001 Then Exit For
        Next K

        R0 = S0
        R1 = S1
        Return

18:
        UVCAL_R5(1, X, Y, UE, UO, VE, VO)
        S0 = UE / 2 + UO / 6
        S1 = VE / 2 + VO / 6
        ' RP2 tracks (2K)!: 2, then 24 at K=2 and 720 at K=3. So F adds UE/(2K)! and UO/(2K+1)!,
        ' matching the 2! and 3! used for K=1 above.
        RP2 = 2

        For K = 2 To 100
            RP2 = RP2 * (2 * K * (2 * K - 1))

            UVCAL_R5(K, X, Y, UE, UO, VE, VO)

            F = UE / RP2 + UO / RP2 / (2 * K + 1)
            G = VE / RP2 + VO / RP2 / (2 * K + 1)

            S0 = S0 + F
            S1 = S1 + G

            EC = Math.Max(Math.Abs(F), Math.Abs(G))

            ' Check for convergence:

            If EC < 0.0000001 Then
                GoTo 32
            End If

        Next K
32:
        STRVE_R5(X, H0, H1)
        BJ0 = DJBES_R5(0, X)
        BY0 = DYBES_R5(0, X)
        BJ1 = DJBES_R5(1, X)
        BY1 = DYBES_R5(1, X)
        EV0 = -Math.Exp(-Y)
        ' The logarithm and the divisions by X rely on X > 1e-10, which the early return
        ' guarantees.
        R0 = EV0 * (S0 + PI05 * (BY0 + H0 * R / X) + BJ0 * Math.Log((Y + R) / X))
        R1 = EV0 * (S1 - PI05 * (BY1 + H0 * (Y / X) ^ 2 / R + H1 * R / X) + R / X - BJ0 * Y / X / R - BJ1 * Math.Log((Y + R) / X))
        Return

19:
        Z = X / Y
        ' IJCAL_R5 must start its recurrence at N=0. Z = X/Y is positive here because both values
        ' exceed 1e-10.
        IJCAL_R5(0, Z, S0, S1)
        ' VK becomes Y^K/K!. For Y=2 it runs 2, 2, 1.333.
        VK = 1
        For K = 1 To 100
            VK = VK * Y / K
            IJCAL_R5(K, Z, P1, Q1)
            F = P1 * VK
            G = Q1 * VK

            S0 = S0 + F
            S1 = S1 + G

            EC = Math.Max(Math.Abs(F), Math.Abs(G))
            ' Check for convergence:
            If EC < 0.0000001 Then
                GoTo 22
            End If
        Next K
22:
        ' Only the second sum is divided by Y before the closing terms are added.
        S1 = S1 / Y
        STRVE_R5(X, H0, H1)
        BY0 = DYBES_R5(0, X)
        BY1 = DYBES_R5(1, X)
        EV0 = -1 * Math.Exp(-Y)
        R0 = EV0 * (S0 + PI05 * (H0 + BY0))
        R1 = EV0 * (S1 - (PI05 * (H1 + BY1)) + 1)
        Return

IK:
        Z = Y / R
        PQCAL_R5(0, Z, P1, Q1)
        ' RP1 holds R^(K+1) and RP holds R^(K+3). So S0 sums P1/R^(K+1) and S1 sums Q1/R^(K+3),
        ' with at most 50 terms.
        RP1 = R
        RP = (R * R * R)
        S0 = P1 / RP1
        S1 = Q1 / RP
        For K = 1 To 50
            RP1 = RP1 * R
            RP = RP * R
            PQCAL_R5(K, Z, P1, Q1)
            F = P1 / RP1
            G = Q1 / RP
            S0 = S0 + F
            S1 = S1 + G

            EC = Math.Max(Math.Abs(F), Math.Abs(G))
            ' Check for convergence:

            If EC < 0.0000001 Then
                GoTo 14
            End If
        Next K
14:
        BY0 = DYBES_R5(0, X)
        BY1 = DYBES_R5(1, X)
        EV0 = PI * Math.Exp(-Y)
        R0 = (-(EV0 * BY0)) - S0
        R1 = (EV0 * BY1) + (S1 * X)

    End Sub

    Public Sub FNCAL_R5(ByVal N As Object, ByVal Y As Object, ByRef FNY As Object)
        Dim S, E, A As Double
        ' S, A and E persist in SAVE_R5 row 1. N=0 clears only S, N=1 seeds A and E, and each
        ' later N scales both from the previous call. For Y=2: N=1 gives S=0.75, then N=2 gives
        ' A=0.25, E=0.375 and S=1.375.
        S = SAVE_R5(1, 1)
        A = SAVE_R5(1, 2)
        E = SAVE_R5(1, 3)
        If N = 0 Then
29:
            S = 0
        ElseIf N = 1 Then
30:
            A = 1 / Y
            E = 1 / Y / Y
            S = S + A + E
        Else
31:
            A = A * CDbl((2 * N - 2) * (2 * N - 3)) / Y / Y
            E = E * CDbl((2 * N - 1) * (2 * N - 2)) / Y / Y
            S = S + A + E
        End If
        FNY = S

        SAVE_R5(1, 1) = S
        SAVE_R5(1, 2) = A
        SAVE_R5(1, 3) = E
    End Sub


    Public Sub UVCAL_R5(ByVal N As Object, ByVal X As Object, ByVal Y As Object, ByRef UE As Object, ByRef UO As Object, ByRef VE As Object, ByRef VO As Object)

        Dim E0, E1, U0, U1, V0, V1, R, K, VK, RK As Double
        ' State lives in SAVE_R5 row 2. N=1 seeds E0 = Y and E1 = Y², and each later N multiplies
        ' both by Y² and updates U and V from their saved values. Calls must therefore follow N =
        ' 1, 2, 3, ... for one X, Y.
        E0 = SAVE_R5(2, 1)
        E1 = SAVE_R5(2, 2)
        U0 = SAVE_R5(2, 3)
        U1 = SAVE_R5(2, 4)
        V0 = SAVE_R5(2, 5)
        V1 = SAVE_R5(2, 6)
        R = Math.Sqrt(X * X + Y * Y)
        If N = 1 Then
2401:
            E0 = Y
            E1 = Y * Y
            U0 = E0 * R / 2
            U1 = E1 * R / 3
            V0 = E0 * X / R / 2
            V1 = E1 * X / R / 3
        Else
2402:
            K = 2 * N
            VK = 2 * N - 1
            RK = 2 * N + 1
            E0 = E0 * Y * Y
            E1 = E1 * Y * Y
            ' V0 and V1 are updated before U0 and U1 because they read the previous U values.
            ' Reversing the order would mix in the new ones.
            V0 = E0 / K * X / R - VK / K * (X * X * V0 + 2.0 * X * U0)
            V1 = E1 / RK * X / R - K / RK * (X * X * V1 + 2.0 * X * U1)
            U0 = E0 / K * R - VK / K * X * X * U0
            U1 = E1 / RK * R - K / RK * X * X * U1
        End If
        UE = U0
        UO = U1
        VE = V0
        VO = V1

        SAVE_R5(2, 1) = E0
        SAVE_R5(2, 2) = E1
        SAVE_R5(2, 3) = U0
        SAVE_R5(2, 4) = U1
        SAVE_R5(2, 5) = V0
        SAVE_R5(2, 6) = V1
    End Sub

    Public Sub IJCAL_R5(ByVal N As Object, ByVal X As Object, ByRef FIN As Object, ByRef FJN As Object)
        Dim FI(2), NOXI, FJ(2) As Double
        Dim FIK, FJK As Double

        ' FI(1)/FJ(1) and FI(2)/FJ(2) hold the values for orders N-2 and N-1. N=0 and N=1 seed
        ' them, so calls must start at 0 and rise by one. Index 0 of each array is unused.
        FI(1) = SAVE_R5(3, 1)
        FI(2) = SAVE_R5(3, 2)
        FJ(1) = SAVE_R5(3, 3)
        FJ(2) = SAVE_R5(3, 4)

        Dim XX As Double = X * X
        Dim S1 As Double = Math.Sqrt(1 + XX)
        If N = 0 Then
31:
            FI(1) = Math.Log((1 + S1) / X)
            FJ(1) = -1 / S1 / X
            FIN = FI(1)
            FJN = FJ(1)

            SAVE_R5(3, 1) = FI(1)
            SAVE_R5(3, 3) = FJ(1)
            Return
        ElseIf N = 1 Then
32:
            FI(2) = S1 - X
            FJ(2) = X / S1 - 1
            FIN = FI(2)
            FJN = FJ(2)

            SAVE_R5(3, 2) = FI(2)
            SAVE_R5(3, 4) = FJ(2)
            Return
        End If
        NOXI = N
        ' Each new pair is built from the order N-2 values. The pair then shifts down so the next
        ' call sees orders N-1 and N.
        FIK = (S1 - XX * CDbl(N - 1) * FI(1)) / NOXI
        FJK = (X * (1 / S1 - CDbl(N - 1) * (2 * FI(1) + X * FJ(1)))) / NOXI
        FI(1) = FI(2)
        FJ(1) = FJ(2)
        FI(2) = FIK
        FJ(2) = FJK
        FIN = FIK
        FJN = FJK

        SAVE_R5(3, 1) = FI(1)
        SAVE_R5(3, 2) = FI(2)
        SAVE_R5(3, 3) = FJ(1)
        SAVE_R5(3, 4) = FJ(2)
    End Sub
End Class
