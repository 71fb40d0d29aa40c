' Computes the real and imaginary parts of w(x, y) in RWAVE_R2, which picks one of six methods
' from the size and ratio of x and y. When x or y is within 1e-10 of zero, closed forms are used.
' Otherwise a series is summed, with terms from FNCAL_R2, UVCAL_R2, IJCAL_R2 and PQCAL_R2. The
' first three of these are recurrences that keep their running values in rows 1, 2 and 3 of the
' shared SAVE_R2 array. Each must therefore be called with orders in unbroken ascending sequence
' from its starting order, and one series must finish before another reuses the same row.
Partial Public Class Main_Form
    Inherits System.Windows.Forms.Form

    Public Sub RWAVE_R2(ByRef X, ByRef Y, ByRef R0, ByRef R1)
        '
        ' =====================================================
        '       Purpose: Compute Real & Imaginary Parts of
        '                Exterior Wave Function
        '       Input:   x  ---  Argument of w(x)
        '                y  ---  Argument of w(x)
        '       Output:  R0 ---  Re[w(x)]
        '                R1 ---  Im[w(x)]
        ' =====================================================
        '
        Dim EPS, H0, H1, R, XP1, XP2, XP3, B1, B2, R02, R12, J0, J1, X1, RP, RP1, RF, WK, WT, DWT, _
            XM1, XM2, XM4, XM12, WP0, WP1, WQ0, WQ1, FI, FJ, YK As Double
        Dim K As Integer

        ' PI and PI05 are not declared in this method; they are assigned on every call before any
        ' branch reads them.
        PI = 3.14159265358979
        PI05 = PI * 0.5
        EPS = 0.0000000001
        '
        If (X - EPS <= 0) Then
            ' For x at or below 1e-10, the real part comes from EZE1Z with arguments -y and
            ' -1e-10, and the imaginary part is zero whatever y is.
            R = -Y
            XP1 = -EPS
            Call EZE1Z(R, XP1, H0, H1)
            R0 = H0
            R1 = 0.0
            '
        ElseIf (Y - EPS <= 0) Then

            ' With y at or below 1e-10 and x above it, both parts follow directly from STRVE and
            ' DYBES, with no series.
            Call STRVE(X, B2, B1)
            R02 = DYBES(0, X)
            R12 = DYBES(1, X)
            R0 = -PI05 * (B2 + R02)
            R1 = PI05 * (B1 + R12) - 1.0
            '
        Else
            '
            R = Math.Sqrt(X * X + Y * Y)

            ' Region choice, for example: x=1, y=3 goes to 10 (3 > 1.7 and 1 < 7.5); x=10, y=12
            ' goes to 40 (R≈15.6); x=5, y=2 goes to 20 (2 > 1.25); x=5, y=1 goes to 30.
            If ((Y > 1.7 * X) And (X < 7.5)) Then
                GoTo 10
            ElseIf (R > 14) Then
                GoTo 40
            ElseIf (Y > 0.25 * X) Then
                GoTo 20
            Else
                GoTo 30
            End If
10:
            ' Power series in -x²/4. WQ0 becomes (-x²/4)^k/(k!)², WT sums it times (F(k,y)+RP),
            ' and WP0 sums each term scaled by 2k/x.
            X1 = -X * X / 4.0
            Call EZE1Z(-Y, 0.0, RP, H1)
            ' Order 0 resets FNCAL_R2's running sum, so it must come before orders 1, 2, ... in
            ' the loop.
            Call FNCAL_R2(0, Y, WK)
            WT = WK + RP

            WP0 = 0.0 : WQ0 = 1.0
            For K = 1 To 100
                WQ0 = WQ0 * X1 / K ^ 2
                Call FNCAL_R2(K, Y, WK)
                WP1 = WQ0 * (WK + RP)
                WQ1 = WP1 * (2 * K) / X
                WT = WT + WP1 : WP0 = WP0 + WQ1
                DWT = Math.Max(Math.Abs(WP1), Math.Abs(WQ1))
                ' The loop stops when both newest terms are below 1e-7, or after 100 terms; no
                ' error is signalled if that cap is reached.
                If (DWT < 0.0000001) Then Exit For
            Next
            R0 = WT : R1 = WP0
            '
            GoTo 100
20:
            ' Order 1 initializes row 2 of SAVE_R2; the loop below then continues from order 2
            ' without a gap.
            Call UVCAL_R2(1, X, Y, XM1, XM2, XM4, XM12)
            '
            WP0 = XM1 / 2.0 + XM2 / 6.0
            WQ0 = XM4 / 2.0 + XM12 / 6.0
            RF = 2.0

            For K = 2 To 100
                ' RF holds (2k)!: it starts at 2! = 2, and k=2 gives 2·(4·3) = 24 = 4!, so XM2 is
                ' divided by (2k+1)!.
                RF = RF * (2 * K * (2 * K - 1))
                Call UVCAL_R2(K, X, Y, XM1, XM2, XM4, XM12)
                WP1 = XM1 / RF + XM2 / RF / (2 * K + 1)
                WQ1 = XM4 / RF + XM12 / RF / (2 * K + 1)
                WP0 = WP0 + WP1 : WQ0 = WQ0 + WQ1
                DWT = Math.Max(Math.Abs(WP1), Math.Abs(WQ1))
                If (DWT < 0.0000001) Then Exit For
            Next

            Call STRVE(X, B2, B1)
            J0 = DJBES(0, X) : R02 = DYBES(0, X)
            J1 = DJBES(1, X) : R12 = DYBES(1, X)

            XP1 = -Math.Exp(-Y)
            ' x exceeds 1e-10 here, so the divisions by x are defined and (y+R)/x is positive for
            ' the logarithm.
            R0 = XP1 * (WP0 + PI05 * (R02 + B2 * R / X) + J0 * Math.Log((Y + R) / X))
            R1 = XP1 * (WQ0 - PI05 * (R12 + B2 * (Y / X) ^ 2 / R + B1 * R / X) + R / X - _
                        J0 * Y / X / R - J1 * Math.Log((Y + R) / X))
            GoTo 100

30:
            ' Series in y, with coefficients from IJCAL_R2 taken at x/y; order 0 seeds WP0 and
            ' WQ0.
            XP2 = X / Y
            Call IJCAL_R2(0, XP2, WP0, WQ0)
            YK = 1.0
            For K = 1 To 100
                ' YK becomes y^k/k!, for example y=2 gives 2, 2, 4/3 for k = 1, 2, 3.
                YK = YK * Y / K
                Call IJCAL_R2(K, XP2, FI, FJ)
                WP1 = FI * YK : WQ1 = FJ * YK
                WP0 = WP0 + WP1 : WQ0 = WQ0 + WQ1
                DWT = Math.Max(Math.Abs(WP1), Math.Abs(WQ1))
                If (DWT < 0.0000001) Then Exit For
            Next
            WQ0 = WQ0 / Y
            Call STRVE(X, B2, B1)
            R02 = DYBES(0, X) : R12 = DYBES(1, X)
            XP1 = -1.0 * Math.Exp(-Y)
            R0 = XP1 * (WP0 + PI05 * (B2 + R02))
            R1 = XP1 * (WQ0 - PI05 * (B1 + R12) + 1.0)
            GoTo 100

40:
            ' Asymptotic series for large R: WP0 sums FI/R^(k+1) and WQ0 sums FJ/R^(k+3), over at
            ' most 51 terms.
            XP2 = Y / R : Call PQCAL_R2(0, XP2, FI, FJ)
            RP = R : RP1 = R * R * R : WP0 = FI / RP : WQ0 = FJ / RP1
            For K = 1 To 50
                RP = RP * R : RP1 = RP1 * R
                Call PQCAL_R2(K, XP2, FI, FJ)
                WP1 = FI / RP : WQ1 = FJ / RP1
                WP0 = WP0 + WP1 : WQ0 = WQ0 + WQ1
                DWT = Math.Max(Math.Abs(WP1), Math.Abs(WQ1))
                If (DWT < 0.0000001) Then Exit For
            Next
            R02 = DYBES(0, X) : R12 = DYBES(1, X)
            XP3 = PI * Math.Exp(-Y)
            R0 = -XP3 * R02 - WP0 : R1 = XP3 * R12 + WQ0 * X
        End If
100:
    End Sub
    '
    Public Sub FNCAL_R2(ByVal N, ByVal Y, ByRef FNY)
        ' Compute Function F(n, y)
        Dim S1 As Double, XD As Double, XD2 As Double

        ' Row 1 of SAVE_R2 carries the running sum and the two last increments between calls.
        S1 = SAVE_R2(1, 1)
        XD = SAVE_R2(1, 2)
        XD2 = SAVE_R2(1, 3)
        ' Order 0 resets only S1; XD and XD2 are set at order 1. For y=2, order 1 gives 0.5+0.25 =
        ' 0.75, and order 2 adds 0.25+0.375 for 1.375.
        If (N = 0) Then
            S1 = 0.0
        ElseIf (N = 1) Then
            XD = 1.0 / Y
            XD2 = 1.0 / Y / Y
            S1 = S1 + XD + XD2
        Else
            XD = XD * CDbl((2 * N - 2) * (2 * N - 3)) / Y / Y
            XD2 = XD2 * CDbl((2 * N - 1) * (2 * N - 2)) / Y / Y
            S1 = S1 + XD + XD2
        End If
        FNY = S1
        SAVE_R2(1, 1) = S1
        SAVE_R2(1, 2) = XD
        SAVE_R2(1, 3) = XD2
    End Sub
    '
    '      ===================================================
    '      Purpose: Compute the terms of order n
    '      Input :  N  --- Order
    '               X  --- Argument
    '               Y  --- Argument
    '      Output:  UE, UO, VE, VO --- Terms of order n
    '      ===================================================
    '
    Public Sub UVCAL_R2(ByVal N, ByVal X, ByVal Y, ByRef UE, ByRef UO, _
                                                    ByRef VE, ByRef VO)
        Dim F0, F1, G0, G1, H0, H1, X1, K, W0, W1 As Double

        ' Row 2 of SAVE_R2 holds y^(2n-1), y^(2n) and the four previous terms. Order 1 must be
        ' called first to set them.
        X1 = SAVE_R2(2, 1)
        F0 = SAVE_R2(2, 2)
        G0 = SAVE_R2(2, 3)
        H0 = SAVE_R2(2, 4)
        H1 = SAVE_R2(2, 5)
        W0 = SAVE_R2(2, 6)

        W1 = Math.Sqrt(X * X + Y * Y)
        '
        If (N = 1) Then
            X1 = Y
            F0 = Y * Y
            G0 = X1 * W1 / 2.0
            H0 = F0 * W1 / 3.0
            H1 = X1 * X / W1 / 2.0
            W0 = F0 * X / W1 / 3.0
        Else
            K = 2 * N
            F1 = 2 * N - 1
            G1 = 2 * N + 1
            X1 = X1 * Y * Y
            F0 = F0 * Y * Y
            ' H1 and W0 are the x-derivatives of G0 and H0, so they must use the old G0 and H0
            ' before those are overwritten.
            H1 = X1 / K * X / W1 - F1 / K * (X * X * H1 + 2.0 * X * G0)
            W0 = F0 / G1 * X / W1 - K / G1 * (X * X * W0 + 2.0 * X * H0)
            G0 = X1 / K * W1 - F1 / K * X * X * G0
            H0 = F0 / G1 * W1 - K / G1 * X * X * H0
        End If

        UE = G0
        UO = H0
        VE = H1
        VO = W0
        SAVE_R2(2, 1) = X1
        SAVE_R2(2, 2) = F0
        SAVE_R2(2, 3) = G0
        SAVE_R2(2, 4) = H0
        SAVE_R2(2, 5) = H1
        SAVE_R2(2, 6) = W0
    End Sub
    '       =====================================================
    '       Purpose: Compute the Integrals I(n, x) and J(n, x)
    '       Input:   n  --- Order ( n = 0, 1, ... )
    '                x  --- Argument
    '       Output:  FI --- I(n, x)
    '                FJ --- J(n, x)
    '       =====================================================
    '
    Public Sub IJCAL_R2(ByVal N, ByVal X, ByRef FIN, ByRef FJN)
        Dim FI(2), FJ(2) As Double
        Dim X2, SR, FIN1, DFIN, R As Double

        ' Row 3 of SAVE_R2 holds orders n-2 and n-1 in slots 1 and 2. Orders 0 and 1 each fill one
        ' slot, so calls must run 0, 1, 2, ...
        FI(1) = SAVE_R2(3, 1)
        FI(2) = SAVE_R2(3, 2)
        FJ(1) = SAVE_R2(3, 3)
        FJ(2) = SAVE_R2(3, 4)
        X2 = X * X
        SR = Math.Sqrt(1.0 + X2)
        If (N = 0) Then
            FI(1) = Math.Log((1.0 + SR) / X)
            FJ(1) = -1.0 / SR / X
            FIN = FI(1)
            FJN = FJ(1)
            SAVE_R2(3, 1) = FI(1)
            SAVE_R2(3, 3) = FJ(1)
            '
        ElseIf (N = 1) Then
            FI(2) = SR - X
            FJ(2) = X / SR - 1.0
            FIN = FI(2)
            FJN = FJ(2)
            SAVE_R2(3, 2) = FI(2)
            SAVE_R2(3, 4) = FJ(2)
        Else
            R = N
            ' Two-step recurrence from order n-2. For x=0.75, SR=1.25, I0=ln 3, I1=0.5, and
            ' I2=(1.25-0.5625·ln 3)/2.
            FIN1 = (SR - X2 * CDbl(N - 1) * FI(1)) / R
            DFIN = X * (1.0 / SR - CDbl(N - 1) * (2.0 * FI(1) + X * FJ(1))) / R
            FI(1) = FI(2)
            FJ(1) = FJ(2)
            FI(2) = FIN1
            FJ(2) = DFIN
            FIN = FIN1
            FJN = DFIN
            SAVE_R2(3, 1) = FI(1)
            SAVE_R2(3, 2) = FI(2)
            SAVE_R2(3, 3) = FJ(1)
            SAVE_R2(3, 4) = FJ(2)
        End If
    End Sub

End Class
