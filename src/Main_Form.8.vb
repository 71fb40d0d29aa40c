Imports System.Math

Partial Public Class Main_Form
    Inherits System.Windows.Forms.Form

    '***********************************************************************************************
    ' RWAVE
    ' PURPOSE: RETURN REGULAR A CIRCULAR WAVE FUNCTION FOR A GIVEN POINT (X,Y)
    ' CALLS: EZE1Z, STRVE, DJBES, DYBES, PQCAL, IJCAL, FNCAL, UVCAL
    '***********************************************************************************************
    Sub RWAVE_R3(ByRef X, ByRef Y, ByRef R0, ByRef R1)
        Dim DS As Double                '--SMALL OFFSET
        Dim XX, YY As Double            '--ARGUMENTS PASSED TO EZE1Z
        Dim ER0, S1R0, S1R1, XS1R0 As Double
        Dim H0, H1, DJ0, DJ1, DY0, DY1 As Double
        Dim Z, RZR, ZRZ, CLM2, BS, TS, YK, EXPS, WEZ, DITR As Double
        Dim S0R0, S0R1, DS0R0, DS0R1 As Double  '--SUMS AND TERMS OF THE SERIES (REAL AND IMAGINARY PARTS)
        Dim UE, UO, VE, VO, FI, FJ As Double
        Dim N, I, K, L As Integer

        PI = 3.14159265358979
        PI05 = PI * 0.5
        DS = 0.0000000001
        ' The order of these tests fixes the region. X at or below DS is taken before Y, and
        ' the transitional test comes before Z > 14, so a point with Y > 1.7X and X < 7.5 uses
        ' the transitional series however large Z is.
        If (X - DS <= 0) Then GoTo 100
        If (Y - DS <= 0) Then GoTo 101
        Z = Math.Sqrt(X * X + Y * Y)
        If ((Y > (1.7 * X)) And (X < 7.5)) Then GoTo 102
        If (Z > 14) Then GoTo 104
        If (Y > (0.25 * X)) Then GoTo 103
        GoTo 105

102:        'Routine for transitional region'

        BS = -X * X / 4.0

        EZE1Z(-Y, 0.0, S1R0, S1R1)
        ' FNCAL_R3 keeps its partial sums in SAVE_R3 row 1. The N = 0 call must run first to
        ' reset the sum, and the loop must then ask for N = 1, 2, ... in order with the same
        ' Y.
        FNCAL_R3(0, Y, XS1R0)
        S0R0 = XS1R0 + S1R0
        S0R1 = 0.0
        TS = 1.0

        For N = 1 To 100
            ' TS = (-X²/4)^N / (N!)², so for N = 2 it is X⁴/64.
            TS = TS * BS / (N ^ 2)
            FNCAL_R3(N, Y, XS1R0)
            DS0R0 = TS * (XS1R0 + S1R0)
            DS0R1 = DS0R0 * (2 * N) / X
            S0R0 = S0R0 + DS0R0
            S0R1 = S0R1 + DS0R1
            DITR = Max(Math.Abs(DS0R0), Math.Abs(DS0R1))
            ' Each series stops when both parts of a term fall below 1e-7, or else after its
            ' fixed term count with no signal.
            If (DITR < 0.0000001) Then Exit For
        Next

        'REGULAR WAVE FUNCTION REAL PART'
        R0 = S0R0

        'REGULAR WAVE FUNCTION TIMES I(IMAGINARY) PART'
        R1 = S0R1
        Exit Sub

103:        'Routine for convergent power series for small argument'

        ' UVCAL_R3 seeds its recurrence at N = 1 and builds each later N from the saved
        ' values, so indices must run 1, 2, ... without skipping.
        UVCAL_R3(1, X, Y, UE, UO, VE, VO)
        S0R0 = UE / 2 + UO / 6
        S0R1 = VE / 2 + VO / 6
        EXPS = 2
        For I = 2 To 100
            ' EXPS holds (2I)!: 2 for I = 1, then 24 for I = 2, so the odd term is divided by
            ' (2I+1)!.
            EXPS = EXPS * (2 * I * (2 * I - 1))
            UVCAL_R3(I, X, Y, UE, UO, VE, VO)
            DS0R0 = UE / EXPS + UO / EXPS / (2 * I + 1)
            DS0R1 = VE / EXPS + VO / EXPS / (2 * I + 1)
            S0R0 = S0R0 + DS0R0
            S0R1 = S0R1 + DS0R1
            DITR = Max(Math.Abs(DS0R0), Math.Abs(DS0R1))
            If (DITR < 0.0000001) Then Exit For
        Next

        STRVE(X, H0, H1)
        DJ0 = DJBES(0, X)
        DY0 = DYBES(0, X)
        DJ1 = DJBES(1, X)
        DY1 = DYBES(1, X)
        WEZ = -Exp(-Y)
        R0 = WEZ * (S0R0 + PI05 * (DY0 + H0 * Z / X) _
                + DJ0 * Math.Log((Y + Z) / X))
        R1 = WEZ * (S0R1 - PI05 * (DY1 + H0 * (Y / X) ^ 2 / Z + H1 * Z / X) _
                + Z / X - DJ0 * Y / X / Z _
                - DJ1 * Math.Log((Y + Z) / X))
        Exit Sub

104:        'Routine for convergent power series for moderately large argument'

        RZR = Y / Z
        PQCAL_R3(0, RZR, FI, FJ)
        ' ZRZ = Z^(L+1) and CLM2 = Z^(L+3), so at L = 1 they are Z² and Z⁴.
        ZRZ = Z
        CLM2 = Z * Z * Z
        S0R0 = FI / ZRZ
        S0R1 = FJ / CLM2
        For L = 1 To 50
            ZRZ = ZRZ * Z
            CLM2 = CLM2 * Z
            PQCAL_R3(L, RZR, FI, FJ)
            DS0R0 = FI / ZRZ
            DS0R1 = FJ / CLM2
            S0R0 = S0R0 + DS0R0
            S0R1 = S0R1 + DS0R1
            DITR = Max(Math.Abs(DS0R0), Math.Abs(DS0R1))
            If (DITR < 0.0000001) Then Exit For
        Next

        DY0 = DYBES(0, X)
        DY1 = DYBES(1, X)
        WEZ = PI * Exp(-Y)
        R0 = -WEZ * DY0 - S0R0
        R1 = WEZ * DY1 + S0R1 * X
        Exit Sub

100:
        XX = -Y
        YY = -DS
        EZE1Z(XX, YY, ER0, S1R1)
        R0 = ER0
        R1 = 0.0
        Exit Sub

101:
        STRVE(X, H0, H1)
        DY0 = DYBES(0, X)
        DY1 = DYBES(1, X)
        R0 = -PI05 * (H0 + DY0)
        R1 = PI05 * (H1 + DY1) - 1
        Exit Sub

105:
        RZR = X / Y
        ' IJCAL_R3 needs K = 0 and then 1 to seed SAVE_R3 row 3. RZR > 0 here because X > DS,
        ' which its logarithm and 1/X require.
        IJCAL_R3(0, RZR, S0R0, S0R1)
        YK = 1
        For K = 1 To 100
            ' YK = Y^K / K!.
            YK = YK * Y / K
            IJCAL_R3(K, RZR, FI, FJ)
            DS0R0 = FI * YK
            DS0R1 = FJ * YK
            S0R0 = S0R0 + DS0R0
            S0R1 = S0R1 + DS0R1
            DITR = Max(Math.Abs(DS0R0), Math.Abs(DS0R1))
            If (DITR < 0.0000001) Then Exit For
        Next
        ' This divides the whole imaginary sum, including the K = 0 term.
        S0R1 = S0R1 / Y

        STRVE(X, H0, H1)
        DY0 = DYBES(0, X)
        DY1 = DYBES(1, X)
        WEZ = -1 * Exp(-Y)
        R0 = WEZ * (S0R0 + PI05 * (H0 + DY0))
        R1 = WEZ * (S0R1 - PI05 * (H1 + DY1) + 1)
    End Sub

    '***********************************************************************************************
    ' FNCAL
    ' PURPOSE: RETURN A GIVEN VALUE OF F(N,Y)
    ' CALLS: NONE
    '***********************************************************************************************
    Sub FNCAL_R3(ByVal N, ByVal Y, ByRef FNY)
        Dim S0 As Double      '--RUNNING SUM OF THE S SERIES
        Dim S1 As Double
        Dim S2 As Double

        ' For N ≥ 2, S1 and S2 come from the previous call: S1 = (2N-2)!/Y^(2N-1) and S2 =
        ' (2N-1)!/Y^(2N). For N = 2 these are 2/Y³ and 6/Y⁴. Y must be nonzero.
        S0 = SAVE_R3(1, 1)
        S1 = SAVE_R3(1, 2)
        S2 = SAVE_R3(1, 3)

        If (N = 0) Then GoTo 100
        If (N = 1) Then GoTo 101

        '-F(N,Y)-----S SERIES'
        S1 = S1 * CDbl((2 * N - 2) * (2 * N - 3)) / Y / Y
        S2 = S2 * CDbl((2 * N - 1) * (2 * N - 2)) / Y / Y
        S0 = S0 + S1 + S2

        'RETURN FINAL NUMBER'
        FNY = S0
        GoTo 102

100:
        ' Only S0 is reset. The old S1 and S2 saved here are replaced at N = 1 before any use.
        S0 = 0

        'RETURN FINAL NUMBER'
        FNY = S0
        GoTo 102

101:
        S1 = 1 / Y
        S2 = 1 / Y / Y
        S0 = S0 + S1 + S2

        'RETURN FINAL NUMBER'
        FNY = S0

102:
        SAVE_R3(1, 1) = S0
        SAVE_R3(1, 2) = S1
        SAVE_R3(1, 3) = S2
    End Sub

    '***********************************************************************************************
    ' UVCAL
    ' PURPOSE: RETURN A GIVEN VALUE OF U AND V
    ' CALLS: NONE
    '***********************************************************************************************
    Sub UVCAL_R3(ByVal N, ByVal X, ByVal Y, ByRef UE, ByRef UO, ByRef VE, ByRef VO)

        Dim UER As Double
        Dim UOR As Double
        Dim UES As Double '--Values passed to 'RWAVE'
        Dim UOS As Double '--Values passed to 'RWAVE'
        Dim VES As Double '--Values passed to 'RWAVE'
        Dim VOS As Double '--Values passed to 'RWAVE'
        Dim RSQ, FP, FM, FT As Double

        UER = SAVE_R3(2, 1)
        UOR = SAVE_R3(2, 2)
        UES = SAVE_R3(2, 3)
        UOS = SAVE_R3(2, 4)
        VES = SAVE_R3(2, 5)
        VOS = SAVE_R3(2, 6)

        RSQ = Math.Sqrt(X * X + Y * Y)

        If (N = 1) Then GoTo 100
        FP = 2 * N
        FM = 2 * N - 1
        FT = 2 * N + 1

        '-FIRST BLOCK'
        UER = UER * Y * Y
        ' UER = Y^(2N-1) and UOR = Y^(2N), so N = 2 gives Y³ and Y⁴.
        UOR = UOR * Y * Y

        VES = UER / FP * X / RSQ - FM / FP * (X * X * VES + 2.0 * X * UES)
        VOS = UOR / FT * X / RSQ - FP / FT * (X * X * VOS + 2.0 * X * UOS)
        UES = UER / FP * RSQ - FM / FP * X * X * UES
        UOS = UOR / FT * RSQ - FP / FT * X * X * UOS

        UE = UES
        UO = UOS
        VE = VES
        VO = VOS

        SAVE_R3(2, 1) = UER
        SAVE_R3(2, 2) = UOR
        SAVE_R3(2, 3) = UES
        SAVE_R3(2, 4) = UOS
        SAVE_R3(2, 5) = VES
        SAVE_R3(2, 6) = VOS

        Exit Sub

100:
        UER = Y
        UOR = Y * Y
        UES = UER * RSQ / 2
        UOS = UOR * RSQ / 3
        VES = UER * X / RSQ / 2
        VOS = UOR * X / RSQ / 3

        UE = UES
        UO = UOS
        VE = VES
        VO = VOS

        SAVE_R3(2, 1) = UER
        SAVE_R3(2, 2) = UOR
        SAVE_R3(2, 3) = UES
        SAVE_R3(2, 4) = UOS
        SAVE_R3(2, 5) = VES
        SAVE_R3(2, 6) = VOS
    End Sub

    '***********************************************************************************************
    ' IJCAL
    ' PURPOSE: RETURN A GIVEN VALUE OF I AND J
    ' CALLS: NONE
    '***********************************************************************************************
    Sub IJCAL_R3(ByVal N, ByVal X, ByRef FIN, ByRef FJN)

        Dim RSQ As Double          '--SQRT(1+X*X)
        Dim FI(0 To 2) As Double   '--Current post-use value of SAVE_R3(3,1 AND 2)
        Dim FN As Double           '--N AS A REAL NUMBER
        Dim FJ(0 To 2) As Double   '--Current post-use value of SAVE_R3(3,3 AND 4)
        Dim X2 As Double           '--SQUARED ARGUMENT

        'I AND J FUNCTION VALUES BEING STORED IN FI(post-use) AND FJ(post-use)'
        FI(1) = SAVE_R3(3, 1)
        FI(2) = SAVE_R3(3, 2)
        FJ(1) = SAVE_R3(3, 3)
        FJ(2) = SAVE_R3(3, 4)

        X2 = X * X
        RSQ = Math.Sqrt(1 + X2)

        If (N = 0) Then GoTo 100
        If (N = 1) Then GoTo 101

        FN = N
        ' The recurrence reaches two steps back: FI(1) holds term N-2 and FI(2) holds term
        ' N-1, so I2 = (RSQ - X²·I0)/2.
        FI(0) = (RSQ - X2 * CDbl(N - 1) * FI(1)) / FN '--Current post-use value of FI'
        FJ(0) = (X * (1 / RSQ - CDbl(N - 1) * (2 * FI(1) + X * FJ(1)))) / FN '--Current post-use value of FJ'

        ' This shifts the window so the next call sees terms N-1 and N.
        FI(1) = FI(2)
        FJ(1) = FJ(2)
        FI(2) = FI(0) '--Current post-use value FI'
        FJ(2) = FJ(0) '--Current post-use value FJ'

        FIN = FI(0)
        FJN = FJ(0)

        SAVE_R3(3, 1) = FI(1)
        SAVE_R3(3, 2) = FI(2)
        SAVE_R3(3, 3) = FJ(1)
        SAVE_R3(3, 4) = FJ(2)
        Exit Sub

100:
        ' X must be positive.
        FI(1) = Math.Log((1 + RSQ) / X)
        FJ(1) = (-1 / RSQ) / X
        'RETURN FINAL NUMBER'
        FIN = FI(1)
        FJN = FJ(1)
        SAVE_R3(3, 1) = FI(1)
        SAVE_R3(3, 3) = FJ(1)
        Exit Sub

101:
        FI(2) = RSQ - X
        FJ(2) = X / RSQ - 1
        'RETURN FINAL NUMBER'
        FIN = FI(2)
        FJN = FJ(2)
        SAVE_R3(3, 2) = FI(2)
        SAVE_R3(3, 4) = FJ(2)
    End Sub
End Class
