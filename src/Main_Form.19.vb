' Computes influence integrals over flat panels, Simpson-rule integrals of sampled values, and
' far-field amplitudes over a circle of angles. SDNEW_R6 splits a four-corner panel into two
' triangles, maps each triangle into a local frame, and sums edge terms into SIJ and DIJ. SIMP and
' ZSIMP apply composite Simpson weights to real and complex samples. KOCHIN reads form-level
' per-panel arrays (XP, YP, ZP, VNDS, ZRFI, ZDFX to ZDFN, ZTRSO) and fills ZHR, ZDKOCH and ZFKOCH.
' Those input arrays and NBETA must be set before KOCHIN runs.
Imports System.Numerics

Partial Public Class Main_Form
    Inherits Form

    'New variables for Fortran default types (real, integer)
    ' Module MAIN
    ' Subroutine SDNEW_R6
    ' Subroutine SIMP
    ' Subroutine ZSIMP
    ' Subroutine KOCHIN

    ' Subroutine SDNEW_R6
    Sub SDNEW_R6(ByVal XI, ByVal YI, ByVal ZI, ByVal X1, ByVal Y1, ByVal Z1, ByRef SIJ, ByRef DIJ)
        'This subroutine calculates the integrals SIJ and DIJ
        'Over a quadrilateral panel with corners (X1,Y1,Z1) for the point (XI,YI,ZI)

        Dim I, J, K As Integer
        Dim DIJS, SIJ2S As Double
        Dim XTR() As Double = New Double(4) {}
        Dim YTR() As Double = New Double(4) {}
        Dim ZTR() As Double = New Double(4) {}
        Dim XL() As Double = New Double(4) {}
        Dim YL() As Double = New Double(4) {}
        Dim XR, YR, ZR, XRI, YRI, ZRI, DIJ2S, BMIJ, BPIJ As Double
        Dim X, Y, Z, D13, D24, TH2, DPIJ, DMIJ, BMAXPD As Double
        Dim X13, Y13, Z13, X24, Y24, Z24, X34, Y34, Z34, XROWS, YROWS, ZROWS As Double
        Dim DX1, DX2, DY1, DY2 As Double
        Dim DD12, DD13, DD34 As Double
        Dim D12, D34, ZSBMIN, ZDBMIN, ZSBMAX, ZDBMAX, SBRLOG, S, D As Double

        ' Copies the four corners into local arrays, using indices 1 to 4 so the corner arithmetic
        ' below works directly.
        K = 1
        Do
            XTR(K) = X1(K)
            YTR(K) = Y1(K)
            ZTR(K) = Z1(K)
            K = K + 1
        Loop Until K > 4

        ' D13 and D24 are squared distances between opposite corners. If D24 is near zero, corners
        ' 2 and 4 meet and the first triangle collapses, so the loop starts at I = 2. If D13 is
        ' near zero, the loop stops after one triangle.
        D13 = ((XTR(3) - XTR(1)) ^ 2) + ((YTR(3) - YTR(1)) ^ 2) + ((ZTR(3) - ZTR(1)) ^ 2)

        D24 = ((XTR(4) - XTR(2)) ^ 2) + ((YTR(4) - YTR(2)) ^ 2) + ((ZTR(4) - ZTR(2)) ^ 2)

        DIJS = 0
        SIJ2S = 0

        I = 1

        If (D24 <= 1E-10) Then I = 2

        Do

            X13 = XTR(3 * I - 2) - XTR(7 - 3 * I)
            Y13 = YTR(3 * I - 2) - YTR(7 - 3 * I)
            Z13 = ZTR(3 * I - 2) - ZTR(7 - 3 * I)

            X24 = XTR(I + 1) - XTR(7 - 3 * I)
            Y24 = YTR(I + 1) - YTR(7 - 3 * I)
            Z24 = ZTR(I + 1) - ZTR(7 - 3 * I)

            D12 = (X13 ^ 2) + (Y13 ^ 2) + (Z13 ^ 2)

            ' S is the apex's projection onto the base edge, as a fraction of that edge. For
            ' origin (0,0,0), base (2,0,0) and apex (0.5,1,0): S = 1/4, and the foot XR lies at
            ' (0.5,0,0).
            S = (X13 * X24 + Y13 * Y24 + Z13 * Z24) / D12

            XR = XTR(7 - 3 * I) + S * X13
            YR = YTR(7 - 3 * I) + S * Y13
            ZR = ZTR(7 - 3 * I) + S * Z13

            ' Offset of the field point from the foot. Below, it is split along the base, along
            ' foot-to-apex and along their normal to give local coordinates XRI, YRI and ZRI.
            XROWS = XI - XR
            YROWS = YI - YR
            ZROWS = ZI - ZR

            ' A zero numerator with a zero length gives 0 instead of 0/0.
            If ((XROWS * X13 + YROWS * Y13 + ZROWS * Z13 = 0) And (D12 = 0)) Then
                XRI = 0
            Else
                XRI = (XROWS * X13 + YROWS * Y13 + ZROWS * Z13) / Math.Sqrt(D12)
            End If

            X34 = XTR(I + 1) - XR
            Y34 = YTR(I + 1) - YR
            Z34 = ZTR(I + 1) - ZR

            D34 = (X34 ^ 2) + (Y34 ^ 2) + (Z34 ^ 2)

            If ((D34 = 0) And (XROWS * X34 + YROWS * Y34 + ZROWS * Z34 = 0)) Then
                YRI = 0
            Else
                YRI = (XROWS * X34 + YROWS * Y34 + ZROWS * Z34) / Math.Sqrt(D34)
            End If

            ' Cross product of base and height. ZRI is the signed distance of the field point from
            ' the triangle's plane.
            X = Y13 * Z34 - Z13 * Y34
            Y = Z13 * X34 - X13 * Z34
            Z = X13 * Y34 - Y13 * X34

            D = (X ^ 2) + (Y ^ 2) + (Z ^ 2)

            If ((D = 0) And (XROWS * X + YROWS * Y + ZROWS * Z = 0)) Then
                ZRI = 0
            Else
                ZRI = (XROWS * X + YROWS * Y + ZROWS * Z) / Math.Sqrt(D)
            End If

            DD12 = (XTR(3 * I - 2) - XR) ^ 2 + (YTR(3 * I - 2) - YR) ^ 2 + (ZTR(3 * I - 2) - ZR) ^ 2

            DD34 = (XTR(I + 1) - XR) ^ 2 + (YTR(I + 1) - YR) ^ 2 + (ZTR(I + 1) - ZR) ^ 2

            DD13 = (XTR(7 - 3 * I) - XR) ^ 2 + (YTR(7 - 3 * I) - YR) ^ 2 + (ZTR(7 - 3 * I) - ZR) ^ 2

            ' Local corners: the origin corner lies on the x axis, left of the foot when S > 0.
            ' Corner I+1 sits at (0, height) and corner 3*I-2 on the x axis, right of the foot when
            ' S < 1. Entry 4 repeats entry 1 to close the three edges.
            XL(1) = -1 * Math.Sign(S) * Math.Sqrt(DD13)
            YL(1) = 0
            XL(2) = 0
            YL(2) = Math.Sqrt(DD34)
            XL(3) = Math.Sign(1 - S) * Math.Sqrt(DD12)
            YL(3) = 0

            ' Repeating the first corner lets edge J run from entry J to entry J+1. In the example
            ' above, XL = (-0.5, 0, 1.5, -0.5) and YL = (0, 1, 0, 0).
            XL(4) = XL(1)
            YL(4) = YL(1)

            DPIJ = 0
            SBRLOG = 0

            J = 1

            ' Runs over the three edges. DIJ2S and BPIJ are 3D distances from the field point to
            ' the edge's start and end.
            Do

                BMAXPD = XL(J + 1) - XL(J)

                DMIJ = YL(J + 1) - YL(J)

                DX1 = XRI - XL(J)

                DX2 = XRI - XL(J + 1)

                DY1 = YRI - YL(J)

                DY2 = YRI - YL(J + 1)

                DIJ2S = Math.Sqrt((DX1 ^ 2) + (DY1 ^ 2) + (ZRI ^ 2))

                BPIJ = Math.Sqrt((DX2 ^ 2) + (DY2 ^ 2) + (ZRI ^ 2))

                ' A field point practically in the plane adds no solid-angle term. Only the log
                ' term is summed.
                If (Math.Abs(ZRI) < 0.000001) Then GoTo SKPL

                ZSBMAX = DMIJ * ((DX1 ^ 2) + (ZRI ^ 2)) - BMAXPD * DX1 * DY1
                ZSBMIN = DIJ2S * ZRI * BMAXPD
                ZDBMAX = DMIJ * ((DX2 ^ 2) + (ZRI ^ 2)) - BMAXPD * DX2 * DY2
                ZDBMIN = BPIJ * ZRI * BMAXPD

                ' The atan2 of the cross and dot combinations gives the angle difference seen from
                ' the two edge ends. Summed over the three edges, this is the triangle's
                ' solid-angle part.
                DPIJ = DPIJ + Math.Atan2(ZSBMAX * ZDBMIN - ZDBMAX * ZSBMIN, ZSBMIN * ZDBMIN + ZSBMAX * ZDBMAX)

SKPL:

                BMIJ = (Math.Sqrt((BMAXPD ^ 2) + (DMIJ ^ 2)))
                If (DX1 * DMIJ - DY1 * BMAXPD = 0 And BMIJ = 0) Then
                    TH2 = 0
                Else
                    ' TH2 is the signed in-plane distance from the projected field point to the
                    ' edge line: the 2D cross product divided by edge length.
                    TH2 = (DX1 * DMIJ - DY1 * BMAXPD) / BMIJ
                End If

                If (Math.Abs(TH2) < 0.000001) Then GoTo 2510

                ' Example: with edge length 1 and both end distances 1, the factor is log(3/1).
                ' Near the edge line the term is skipped, because TH2 is then near zero.
                SBRLOG = SBRLOG + TH2 * Math.Log((DIJ2S + BPIJ + BMIJ) / (DIJ2S + BPIJ - BMIJ))
2510:
                J = J + 1
                If J > 3 Then Exit Do
            Loop

            DIJS = DIJS + DPIJ
            ' The source integral subtracts the signed height times the solid angle. Both
            ' triangles add to the same totals.
            SIJ2S = SIJ2S + SBRLOG - ZRI * DPIJ

            If (D13 <= 1E-10) Then Exit Do

            If (I = 2) Then Exit Do

            I = I + 1

        Loop

        ' Results go out only through the ByRef arguments.
        SIJ = SIJ2S
        DIJ = DIJS
    End Sub

    ' Subroutine SIMP
    Sub SIMP(ByVal H, ByVal N, ByVal F, ByRef ANS)
        Dim S As Double
        Dim M, J As Integer

        M = N - 2
        S = 0

        ' Samples are weighted in overlapping triples. With N = 5, this yields F1 + 4F2 + 2F3 +
        ' 4F4 + F5. With N below 3 the loop does not run and ANS is 0.
        For J = 1 To M Step 2
            S = S + F(J) + 4.0 * F(J + 1) + F(J + 2)
        Next

        ANS = S * H / 3.0

    End Sub

    ' Subroutine ZSIMP
    Sub ZSIMP(ByVal H, ByVal N, ByVal ZF, ByRef ZANS)
        Dim M, J As Integer
        Dim ZS As Complex
        M = N - 2
        ZS = New Complex(0, 0)

        For J = 1 To M Step 2
            ZS = ZS + ZF(J) + 4.0 * ZF(J + 1) + ZF(J + 2)
        Next

        ' Same Simpson weights as SIMP. The real and imaginary parts are each scaled by H/3.
        ZANS = New Complex((ZS.Real * H / 3.0), (ZS.Imaginary * H / 3.0))

    End Sub

    ' Subroutine KOCHIN
    Sub KOCHIN(ByVal AK, ByVal NE, ByVal IPRINT)
        'THIS SUBROUTINE CALCULATES THE KOCHIN FUNCTION OR THE FAR FIELD AMPLITUDE

        Dim NDIM1 As Integer = 61
        Dim NDIM2 As Integer = 121
        ' NDIM3 covers the NHALF = 61 angle columns plus one column per heading in BETA.
        Dim NDIM3 As Integer = 61 + NBETA
        Dim NHALF As Integer
        Dim I, J, K, N, M, MP As Integer
        Dim IP As Object
        Dim CTH, STH, CP, SP, CCP, SSP, ZEX As Double
        Dim EX, EY, EZ, ET As Double
        Dim ETX, ETY, ETZ, ZSX, ZSY, ZSZ, ZZ As Double
        Dim TH As Double
        Dim ZD8, ZKO As Complex
        Dim ZYXF, ZYTF, ZZSF, ZYYF, ZTTF, ZZZF As Complex

        Dim ZDFXA(NDIM1, NBETA) As Complex
        Dim ZDFYA(NDIM1, NBETA) As Complex
        Dim ZDFZA(NDIM1, NBETA) As Complex
        Dim ZDFNA(NDIM1, NBETA) As Complex
        ReDim ZDKOCH(NDIM2, NBETA)
        ReDim ZFKOCH(NDIM2, NBETA)
        ReDim ZHR(6, NDIM3)

        NTH = 60
        ' NTH = 60 steps over 0 to PI give 61 angles. Index N maps to TH = (N - 1) * PI / 60.
        NHALF = CInt(NTH + 1)

        ZKO = New Complex(0, 1)
        ZD8 = New Complex(0, 0)

        ' Accumulators start at zero because every panel adds into them below.
        K = 1
        Do
            For N = 1 To NHALF + NBETA
                ZHR(K, N) = ZD8
            Next
            K = K + 1

        Loop Until K > 6

        For J = 1 To NBETA
            For I = 1 To NHALF
                ZDFXA(I, J) = ZD8
                ZDFYA(I, J) = ZD8
                ZDFZA(I, J) = ZD8
                ZDFNA(I, J) = ZD8
            Next
        Next

        For N = 1 To NHALF + NBETA
            TH = (N - 1) * PI / NTH

            ' Columns after NHALF hold values at the BETA headings rather than at the even grid.
            If N > NHALF Then TH = BETA(N - NHALF)

            CTH = Math.Cos(TH)
            STH = Math.Sin(TH)

            For IP = 1 To NE

                ' Cos and sin of the x and y phases, times the depth factor ZEX, form four
                ' products. EY and ET change sign when y is mirrored; EX and EZ do not.
                CP = Math.Cos(AK * XP(IP) * CTH)
                SP = Math.Sin(AK * XP(IP) * CTH)

                CCP = Math.Cos(AK * YP(IP) * STH)
                SSP = Math.Sin(AK * YP(IP) * STH)

                ZEX = Math.Exp(-AK * ZP(IP))

                EX = ZEX * SP * CCP
                EY = ZEX * CP * SSP
                EZ = ZEX * CP * CCP
                ET = -ZEX * SP * SSP

                ' ETX, ETY and ETZ are AK times the VNDS components, weighted by the direction
                ' cosines.
                ETX = AK * VNDS(1, IP) * CTH
                ETY = AK * VNDS(2, IP) * STH
                ETZ = AK * VNDS(3, IP)

                ZSX = ETX * EZ + ETY * ET - ETZ * EX
                ZSY = ETX * ET + ETY * EZ - ETZ * EY
                ZSZ = -ETX * EX - ETY * EY - ETZ * EZ

                ZZ = -ETX * EY - ETY * EX - ETZ * ET

                ' Six mode sums. Modes 1, 2, 4 and 5 are multiplied by the imaginary unit. The
                ' factor 2 goes with the mirrored-product form.
                ZHR(1, N) = ZHR(1, N) + ZKO * (VNDS(1, IP) * EX - ZRFI(1, IP) * ZSX) * 2
                ZHR(2, N) = ZHR(2, N) + ZKO * (VNDS(2, IP) * EY - ZRFI(2, IP) * ZSY) * 2
                ZHR(3, N) = ZHR(3, N) + (VNDS(3, IP) * EZ - ZRFI(3, IP) * ZSZ) * 2
                ZHR(4, N) = ZHR(4, N) + ZKO * (VNDS(4, IP) * EY - ZRFI(4, IP) * ZSY) * 2
                ZHR(5, N) = ZHR(5, N) + ZKO * (VNDS(5, IP) * EX - ZRFI(5, IP) * ZSX) * 2
                ZHR(6, N) = ZHR(6, N) + (VNDS(6, IP) * ET - ZRFI(6, IP) * ZZ) * 2

                ' The heading columns get only the ZHR terms. The ZDF sums use only the 61 grid
                ' angles.
                If N > NHALF Then GoTo 2859

                For I = 1 To NBETA
                    ZDFXA(N, I) = ZDFXA(N, I) - ZKO * ZDFX(IP, I) * ZSX * 2
                    ZDFYA(N, I) = ZDFYA(N, I) - ZKO * ZDFY(IP, I) * ZSY * 2
                    ZDFZA(N, I) = ZDFZA(N, I) - ZDFZ(IP, I) * ZSZ * 2
                    ZDFNA(N, I) = ZDFNA(N, I) - ZDFN(IP, I) * ZZ * 2
                Next
2859:
            Next IP

        Next N

        For J = 1 To NBETA
            For I = 1 To NHALF
                M = I
                MP = 2 * NHALF - I
                ZDKOCH(M, J) = ZDFZA(I, J) + ZDFYA(I, J) + ZDFXA(I, J) + ZDFNA(I, J)
                ZDKOCH(MP, J) = ZDFZA(I, J) - ZDFYA(I, J) + ZDFXA(I, J) - ZDFNA(I, J)
            Next
        Next

        For J = 1 To NBETA
            For I = 1 To NHALF
                M = I
                MP = 2 * NHALF - I
                ZYXF = ZTRSO(1, J) * ZHR(1, I)
                ZYTF = ZTRSO(2, J) * ZHR(2, I)
                ZZSF = ZTRSO(3, J) * ZHR(3, I)
                ZYYF = ZTRSO(4, J) * ZHR(4, I)
                ZTTF = ZTRSO(5, J) * ZHR(5, I)
                ZZZF = ZTRSO(6, J) * ZHR(6, I)

                ' ZFKOCH subtracts AK times the ZTRSO-weighted mode sums. For the mirrored index,
                ' modes 2, 4 and 6 change sign, matching the sign change in ZDKOCH.
                ZFKOCH(M, J) = ZDKOCH(M, J) - New Complex((AK * (ZYXF.Real + ZYTF.Real + ZZSF.Real + ZYYF.Real + ZTTF.Real + ZZZF.Real)), (AK * (ZYXF.Imaginary + ZYTF.Imaginary + ZZSF.Imaginary + ZYYF.Imaginary + ZTTF.Imaginary + ZZZF.Imaginary)))
                ZFKOCH(MP, J) = ZDKOCH(MP, J) - New Complex((AK * (ZYXF.Real - ZYTF.Real + ZZSF.Real - ZYYF.Real + ZTTF.Real - ZZZF.Real)), (AK * (ZYXF.Imaginary - ZYTF.Imaginary + ZZSF.Imaginary - ZYYF.Imaginary + ZTTF.Imaginary - ZZZF.Imaginary)))

            Next
        Next
    End Sub

End Class
