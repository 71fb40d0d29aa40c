' Computes two outputs R0 and R1 from X and Y. RWAVE_R4 picks one of several series or asymptotic
' sums by the size and ratio of X and Y. Each sum stops when the larger magnitude of a term's two
' parts falls below 1e-7. FNCAL_R4, UVCAL_R4 and IJCAL_R4 return the Nth term factors by
' recurrence, keeping their running values in rows 1, 2 and 3 of the shared SAVE_R4 array. They
' must therefore first be called with their starting N (0, 1 and 0) and then with N rising by one,
' as the loops here do.
Imports System.Math

Partial Public Class Main_Form
    Inherits Form

    Public Sub RWAVE_R4(ByRef X, ByRef Y, ByRef R0, ByRef R1)            ' RWAVEの参照番号   4
        '
        Dim DUM, DRM, EM, AZ, BZ, YS5, WS, WSX, WSF, WX As Double
        Dim F_I As Double, F_R As Double, CP_I As Double
        Dim CS_I As Double, CS_R As Double
        Dim Z0_I As Double, Z0_R As Double
        Dim I0_R As Double, I1_R As Double
        '
        Dim DJ, DY, DJ1, DY1, YM, WSM, FY, E_R, E_I, EZ_R As Double
        Dim DTHR, DD, U0, U1 As Double
        '
        PI = Math.PI
        PI05 = PI * 0.5
        '
        WS = 1.0E-10
        If X - WS <= 0 Then GoTo L_100 'X<=WSなら(0除算を回避)
        If Y - WS <= 0 Then GoTo L_200 'Y<=WSなら
        GoTo L_300
        '
L_100:
        ' X=0の場合
        '
        YM = -Y
        WSM = -WS
        ' With X treated as zero, R0 is EZE1Z's real output at -Y with the small negative second
        ' argument -WS, and R1 is set to zero.
        Call EZE1Z(YM, WSM, E_R, E_I)
        '
        R0 = E_R
        R1 = 0.0#
        '
        Exit Sub
        '
L_200:
        ' Y=0の場合
        '
        Call STRVE(X, I0_R, I1_R)
        DY = DYBES(0, X)
        DY1 = DYBES(1, X)
        '
        R0 = -PI05 * (I0_R + DY)
        R1 = PI05 * (I1_R + DY1) - 1.0#
        '
        Exit Sub
        '
L_300:
        WX = Sqrt(X * X + Y * Y)
        '
        If Not (Y > 1.7 * X And X < 7.5) Then
            If WX > 14.0# Then GoTo L_500
            If Y > 0.25 * X Then GoTo L_400
            GoTo L_700
        End If
        '
        ' Y>1.7X かつ X<7.5 のときXに関する無限級数を計算
        '
        WSX = -X * X / 4.0#
        ' EZ_R is computed once because every FNCAL_R4 value, including N=0, is used as FY + EZ_R.
        Call EZE1Z(-Y, 0.0#, EZ_R, E_I)
        Call FNCAL_R4(0, Y, FY)
        Z0_R = FY + EZ_R
        Z0_I = 0.0#
        CP_I = 1.0#
        '
        For M As Integer = 1 To 100
            '
            CP_I = CP_I * WSX / M ^ 2
            Call FNCAL_R4(M, Y, FY)
            '
            F_R = CP_I * (FY + EZ_R)
            ' The R1 term is the R0 term scaled by 2M/X, which relies on X being above WS here.
            F_I = F_R * (2 * M) / X
            Z0_R = Z0_R + F_R
            Z0_I = Z0_I + F_I
            DTHR = Max(Abs(F_R), Abs(F_I))
            ' At most 100 terms are added; if the threshold is never met, the partial sum is
            ' returned as it stands.
            If DTHR < 1.0E-7 Then Exit For
            '
        Next M
        '
        R0 = Z0_R
        R1 = Z0_I
        '
        Exit Sub
        '
L_400:
        ' UVCALによる級数
        '
        Call UVCAL_R4(1, X, Y, DUM, DRM, U0, U1)
        '
        Z0_R = DUM / 2.0# + DRM / 6.0#
        Z0_I = U0 / 2.0# + U1 / 6.0#
        ' WSF becomes (2M)!: 2, then 24 at M=2 and 720 at M=3. Dividing again by 2M+1 gives
        ' (2M+1)!, matching the 2 and 6 used for M=1.
        WSF = 2.0#
        For M As Integer = 2 To 100
            '
            WSF = WSF * (2 * M * (2 * M - 1))
            Call UVCAL_R4(M, X, Y, DUM, DRM, U0, U1)
            '
            F_R = DUM / WSF + DRM / WSF / (2 * M + 1)
            F_I = U0 / WSF + U1 / WSF / (2 * M + 1)
            Z0_R = Z0_R + F_R
            Z0_I = Z0_I + F_I
            DTHR = Max(Abs(F_R), Abs(F_I))
            If DTHR < 1.0E-7 Then Exit For
            '
        Next M
        '
        Call STRVE(X, I0_R, I1_R)
        '
        DJ = DJBES(0, X)
        DY = DYBES(0, X)
        DJ1 = DJBES(1, X)
        DY1 = DYBES(1, X)
        '
        EM = -Exp(-Y)
        R0 = EM * (Z0_R + PI05 * (DY + I0_R * WX / X) + DJ * Log((Y + WX) / X))
        R1 = EM * (Z0_I - PI05 * (DY1 + I0_R * (Y / X) ^ 2 / WX + I1_R * WX / X) + WX / X - DJ * Y / X / WX - DJ1 * Log((Y + WX) / X))
        '
        Exit Sub
        '
L_500:
        ' 漸近展開  X>>1  参考文献 173(1)  　　5.8.1
        '
        AZ = Y / WX
        Call PQCAL_R4(0, AZ, CS_R, CS_I)
        '
        BZ = WX
        ' BZ and YS5 hold WX^(M+1) and WX^(M+3) for term M; for WX=15 they are 15 and 3375 at M=0,
        ' then 225 and 50625 at M=1.
        YS5 = WX * WX * WX
        Z0_R = CS_R / BZ
        Z0_I = CS_I / YS5
        For M As Integer = 1 To 50
            '
            BZ = BZ * WX
            YS5 = YS5 * WX
            Call PQCAL_R4(M, AZ, CS_R, CS_I)
            F_R = CS_R / BZ
            F_I = CS_I / YS5
            Z0_R = Z0_R + F_R
            Z0_I = Z0_I + F_I
            DTHR = Max(Abs(F_R), Abs(F_I))
            If DTHR < 1.0E-7 Then Exit For
            '
        Next M
        '
        DY = DYBES(0, X)
        DY1 = DYBES(1, X)
        EM = PI * Exp(-Y)
        '
        R0 = -EM * DY - Z0_R
        R1 = EM * DY1 + Z0_I * X
        Exit Sub
        '
L_700:
        ' X<<Y             漸近展開    (5.8.6)  (5.8.7)
        '
        AZ = X / Y
        Call IJCAL_R4(0, AZ, Z0_R, Z0_I)
        '
        DD = 1.0#
        For M As Integer = 1 To 100
            '
            DD = DD * Y / M
            Call IJCAL_R4(M, AZ, CS_R, CS_I)
            F_R = CS_R * DD
            F_I = CS_I * DD
            Z0_R = Z0_R + F_R
            Z0_I = Z0_I + F_I
            '
            DTHR = Max(Abs(F_R), Abs(F_I))
            If DTHR < 1.0E-7 Then Exit For
            '
        Next M
        ' Dividing the second sum by Y once here gives each of its terms the factor Y^(M-1)/M!.
        Z0_I = Z0_I / Y
        '
        Call STRVE(X, I0_R, I1_R)
        DY = DYBES(0, X)
        DY1 = DYBES(1, X)
        EM = -1.0 * Exp(-Y)
        '
        R0 = EM * (Z0_R + PI05 * (I0_R + DY))
        R1 = EM * (Z0_I - PI05 * (I1_R + DY1) + 1.0#)
        '
        Exit Sub
        '
    End Sub
    ''' <summary>
    ''' Returns a running sum kept in SAVE_R4 row 1, with its two term factors. For Y=2, N=0 gives
    ''' 0; N=1 adds 0.5 and 0.25, giving 0.75; N=2 turns these into 0.25 and 0.375, giving 1.375.
    ''' </summary>
    Public Sub FNCAL_R4(ByVal N, ByVal Y, ByRef FNY)
        Dim FY, FY1, FY2 As Double
        '
        FY = SAVE_R4(1, 1)
        FY1 = SAVE_R4(1, 2)
        FY2 = SAVE_R4(1, 3)
        'N=2からN>2まではそのまま加算し。1,2,3要素に入れる。
        '
        If N = 0 Then
            ' N=0 clears only the sum; FY1 and FY2 keep their stored values until the N=1 call
            ' sets them.
            FY = 0.0#   'N=0 初期化
        ElseIf N = 1 Then
            FY1 = 1.0# / Y  'N=1 初期化
            FY2 = 1.0# / Y / Y   'N=1 初期化
            FY = FY + FY1 + FY2
        Else
            FY1 = FY1 * CDbl((2 * N - 2) * (2 * N - 3)) / Y / Y   'N=2からN>2まで
            FY2 = FY2 * CDbl((2 * N - 1) * (2 * N - 2)) / Y / Y   'N=2からN>2まで
            FY = FY + FY1 + FY2
        End If   ' N=2からN>2まで
        '
        FNY = FY
        '
        SAVE_R4(1, 1) = FY
        SAVE_R4(1, 2) = FY1
        SAVE_R4(1, 3) = FY2
        '
    End Sub
    ''' <summary>
    ''' Row 2 of SAVE_R4 carries six running values between calls: N=1 seeds them, and each later N
    ''' updates them from N-1. S0 and S1 hold Y^(2N-1) and Y^(2N), e.g. Y^3 and Y^4 at N=2.
    ''' </summary>
    Public Sub UVCAL_R4(ByVal N, ByVal X, ByVal Y, ByRef UE, ByRef UO, ByRef VE, ByRef VO)      ' UVCALの参照番号   4

        '   calculate new compl. function u,v(from Watson, Proc.Camb.Phil.Soc 28 ,p260,1932)

        Dim ZABS, S0, P0, S1, P1, S2 As Double
        Dim P2, FN1, S4, S5 As Double

        S0 = SAVE_R4(2, 1)
        S1 = SAVE_R4(2, 2)
        S4 = SAVE_R4(2, 3)
        S5 = SAVE_R4(2, 4)
        S2 = SAVE_R4(2, 5)
        P2 = SAVE_R4(2, 6)
        ZABS = Sqrt(X * X + Y * Y)
        If N = 1 Then GoTo 31
        FN1 = 2 * N
        P0 = 2 * N - 1
        P1 = 2 * N + 1
        S0 = S0 * Y * Y
        S1 = S1 * Y * Y
        ' S2 and P2 are updated before S4 and S5 because their formulas need the previous S4 and
        ' S5.
        S2 = S0 / FN1 * X / ZABS - P0 / FN1 * (X * X * S2 + 2.0# * X * S4)
        P2 = S1 / P1 * X / ZABS - FN1 / P1 * (X * X * P2 + 2.0# * X * S5)
        S4 = S0 / FN1 * ZABS - P0 / FN1 * X * X * S4
        S5 = S1 / P1 * ZABS - FN1 / P1 * X * X * S5
        GoTo 32
31:     S0 = Y
        S1 = Y * Y
        S4 = S0 * ZABS / 2.0#
        S5 = S1 * ZABS / 3.0#
        S2 = S0 * X / ZABS / 2.0#
        P2 = S1 * X / ZABS / 3.0#
32:     UE = S4
        UO = S5
        VE = S2
        VO = P2
        SAVE_R4(2, 1) = S0
        SAVE_R4(2, 2) = S1
        SAVE_R4(2, 3) = S4
        SAVE_R4(2, 4) = S5
        SAVE_R4(2, 5) = S2
        SAVE_R4(2, 6) = P2

    End Sub


    ''' <summary>
    ''' Row 3 of SAVE_R4 keeps the last two values of each sequence, slot 1 for N-2 and slot 2 for
    ''' N-1. N=0 fills slot 1 and N=1 fills slot 2. From N=2 on, each new value uses slot 1, and
    ''' then the window shifts.
    ''' </summary>
    Public Sub IJCAL_R4(ByVal N, ByVal X, ByRef FIN, ByRef FJN)     ' IJCALの参照番号  4
        'obtain I(N) and  J(N)

        Dim SIN(2), FN1 As Double
        Dim SJN(2) As Double
        Dim DIN, DJN, XS2, UP As Double
        '
        SIN(1) = SAVE_R4(3, 1)
        SIN(2) = SAVE_R4(3, 2)
        SJN(1) = SAVE_R4(3, 3)
        SJN(2) = SAVE_R4(3, 4)
        '
        XS2 = X * X
        '
        UP = Sqrt(1 + XS2)
        If N = 0 Then GoTo 35
        If N = 1 Then GoTo 38

        FN1 = N
        DIN = (UP - XS2 * CDbl(N - 1) * SIN(1)) / FN1
        DJN = (X * (1 / UP - CDbl(N - 1) * (2 * SIN(1) + X * SJN(1)))) / FN1

        SIN(1) = SIN(2)
        SJN(1) = SJN(2)
        SIN(2) = DIN
        SJN(2) = DJN
        FIN = DIN
        FJN = DJN
        SAVE_R4(3, 1) = SIN(1)
        SAVE_R4(3, 2) = SIN(2)
        SAVE_R4(3, 3) = SJN(1)
        SAVE_R4(3, 4) = SJN(2)

        Exit Sub

35:     SIN(1) = Log((1 + UP) / X)
        SJN(1) = -1 / UP / X
        FIN = SIN(1)
        FJN = SJN(1)
        SAVE_R4(3, 1) = SIN(1)
        SAVE_R4(3, 3) = SJN(1)
        Exit Sub

38:     SIN(2) = UP - X
        SJN(2) = X / UP - 1.0#
        FIN = SIN(2)
        FJN = SJN(2)
        SAVE_R4(3, 2) = SIN(2)
        SAVE_R4(3, 4) = SJN(2)

    End Sub
End Class
