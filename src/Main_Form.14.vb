Imports System.Numerics

Partial Public Class Main_Form
    Inherits System.Windows.Forms.Form


    Public Sub MOTION(ByVal WL, ByVal IPRINT)
        Dim ZTRS(6, NBETA) As Complex
        ReDim ZTRSO(6, NBETA)
        Dim MMODE(6) As String
        Dim SAL, CAL As Double
        Dim ZR1, ZR2 As Double
        Dim ZT1, ZT2, ZT3, ZT4, ZT5 As Complex
        Dim ZR, ZR3 As Complex
        MMODE(1) = "SURGE"
        MMODE(2) = "SWAY"
        MMODE(3) = "HEAVE"
        MMODE(4) = "ROLL"
        MMODE(5) = "PITCH"
        MMODE(6) = "YAW"
        Dim EYE As New Complex(0.0, 1.0)
        Dim RLNTH As Double

        '----- LINEAR MOTION APLITUDE M/M -----
        RLNTH = PI2 / (WL / MLength)
        Dim VO As Double = AWLVOL / RLNTH
        '----- SURGE -----
        ZR1 = OG * (AA(1, 5) + AA(5, 1)) - OG * OG * AA(1, 1)
        ZR2 = OG * (BB(1, 5) + BB(5, 1)) - OG * OG * BB(1, 1)
        ZT3 = (-1 - AA(1, 1)) + EYE * BB(1, 1)
        ZT4 = (-AA(1, 5) + OG * AA(1, 1)) + EYE * (BB(1, 5) - OG * BB(1, 1))
        ZT5 = (-AA(5, 1) + OG * AA(1, 1)) + EYE * (BB(5, 1) - OG * BB(1, 1))
        ' EYE.Real is 0 and EYE.Imaginary is 1. The real part therefore carries only inertia and
        ' GML restoring, and the imaginary part only damping.
        ZR3 = New Complex(-Math.Pow(KYY, 2) - AA(5, 5) + ZR1 + GML / RLNTH + EYE.Real * (BB(5, 5) - ZR2), EYE.Imaginary * (BB(5, 5) - ZR2))
        ' ZR is the determinant of the coupled 2×2 surge–pitch system, and the loop below solves
        ' it by Cramer's rule.
        ZR = ZT3 * ZR3 - ZT5 * ZT4
        For I As Integer = 1 To NBETA
            ZT1 = VO * ZEXF(1, I)
            ZT2 = VO * (ZEXF(5, I) - OG * ZEXF(1, I))
            ZTRS(1, I) = (ZT1 * ZR3 - ZT2 * ZT4) / ZR
            ZTRS(5, I) = (ZT2 * ZT3 - ZT1 * ZT5) / ZR
            ' This moves surge from G back to O. Sway uses the opposite sign on OG.
            ZTRSO(1, I) = ZTRS(1, I) - OG * ZTRS(5, I)
            ZTRSO(5, I) = ZTRS(5, I)
        Next

        '----- SWAY -----
        ZR1 = OG * (AA(2, 4) + AA(4, 2)) + OG * OG * AA(2, 2)
        ZR2 = OG * (BB(2, 4) + BB(4, 2)) + OG * OG * BB(2, 2)
        ZT3 = (-1 - AA(2, 2)) + EYE * BB(2, 2)
        ZT4 = (-AA(2, 4) - OG * AA(2, 2)) + EYE * (BB(2, 4) + OG * BB(2, 2))
        ZT5 = (-AA(4, 2) - OG * AA(2, 2)) + EYE * (BB(4, 2) + OG * BB(2, 2))
        ZR3 = New Complex(-Math.Pow(KXX, 2) - AA(4, 4) - ZR1 + GMB / RLNTH + EYE.Real * (BB(4, 4) + ZR2), EYE.Imaginary * (BB(4, 4) + ZR2))
        ZR = ZT3 * ZR3 - ZT5 * ZT4
        For I As Integer = 1 To NBETA
            ZT1 = VO * ZEXF(2, I)
            ZT2 = VO * (ZEXF(4, I) + OG * ZEXF(2, I))
            ZTRS(2, I) = (ZT1 * ZR3 - ZT2 * ZT4) / ZR
            ZTRS(4, I) = (ZT2 * ZT3 - ZT1 * ZT5) / ZR
            ZTRSO(2, I) = ZTRS(2, I) + OG * ZTRS(4, I)
            ZTRSO(4, I) = ZTRS(4, I)
        Next

        '----- HEAVE -----
        '---- Viscous Damping ----
        If SetChk.Status(3) = 2 Then
            Dim Tn As Double = Visc_Nat
            Dim Zeta As Double = Visc_Damp
            Dim Mult As Double = Visc_Mutli
            Dim V As Double = VOL
            Dim m22 As Double = 1000 * V + AA(3, 3) * 1000 * V
            ' This is the deep-water frequency of a wave WL metres long, with g = 9.81. WL = 100
            ' gives a period of sqrt(628.3/9.81) = 8.0 s, which is 0.785 rad/s.
            Dim wavener As Double = 2 * PI / (WL * 2 * PI / 9.81) ^ 0.5
            Dim W As Double = 2 * PI / Tn
            ' Zeta is taken in percent. The damping scales with mass plus added mass and with the
            ' natural frequency 2π/Tn, so Tn must be nonzero.
            Dim bvisc As Double = Mult * (Zeta / 100) * m22 * W
            ' Dividing by 1000·V and the wave frequency lets this term add directly to the
            ' nondimensional BB(3,3).
            Dim vel0 As Double = bvisc / wavener / 1000 / V
            ZT3 = (VO - 1 - AA(3, 3)) + EYE * (BB(3, 3) + vel0)

        Else
            ZT3 = (VO - 1 - AA(3, 3)) + EYE * BB(3, 3)
        End If

        For I As Integer = 1 To NBETA
            ZT1 = VO * ZEXF(3, I)
            ZTRS(3, I) = ZT1 / ZT3
            ZTRSO(3, I) = ZTRS(3, I)
            ' These arrays are indexed by RunCal alone, so with several headings only the last
            ' heading's values remain.
            H_RAO(RunCal, 1) = ZTRS(3, I)
            H_Add(RunCal) = AA(3, 3)
            H_Damp(RunCal, 1) = BB(3, 3)
            H_Force(RunCal, 1) = ZEXF(3, I)
        Next

        ' With status 3, Mori_AbsVel2 recomputes heave for each heading, and ZTRSO is copied again
        ' so the two arrays agree.
        If SetChk.Status(3) = 3 Then
            For J As Integer = 1 To NBETA
                Mori_AbsVel2(WL, BB(3, 3), AA(3, 3), ZEXF(3, J), VO, ZTRS(3, J))
                ZTRSO(3, J) = ZTRS(3, J)
            Next
        Else
        End If

        '----- YAW -----
        ZT3 = (-Math.Pow(KZZ, 2) - AA(6, 6)) + EYE * BB(6, 6)
        For I As Integer = 1 To NBETA
            ZT1 = VO * ZEXF(6, I)
            ZTRS(6, I) = ZT1 / ZT3
            ZTRSO(6, I) = ZTRS(6, I)
        Next

        '----- PRINTOUT -----
        If IPRINT = 0 Then Return
        Dim ABT, OMEG As Double
        Dim BDEG, ZIJ, PHAIJ As Double
        ' This recovers λ/L from K·L, so 4.189 gives 1.5. ABT equals ω·sqrt(L/g) under deep-water
        ' dispersion.
        OMEG = PI2 / RLNTH
        ABT = Math.Sqrt(RLNTH)
        ErrorRcd = ErrorRcd & Space(8) & _
        "+++++ MOTIONS OF BODY ABOUT CENTER OF G +++++" & vbNewLine & _
         Space(10) & _
         "( RAMDA/L=" & Format(OMEG, "###0.000") & _
        ", W*SQRT(L/G)=" & Format(ABT, "###0.0000") & ")" & vbNewLine & vbNewLine & Space(10) & _
        "MODE" & Space(4) & _
         "BETA" & Space(8) & _
         "AMP" & Space(7) & _
         "PHASE" & vbNewLine

        For J As Integer = 1 To NBETA
            BDEG = BETA(J) * 180 / PI
            For I As Integer = 1 To 6
                ZIJ = Complex.Abs(ZTRS(I, J))
                ' Rotational amplitudes are divided by K·L.
                If I > 3 Then ZIJ = ZIJ / RLNTH
                ' A zero response gets a defined phase of zero.
                If ZIJ = 0 Then
                    PHAIJ = 0.0
                Else
                    SAL = ZTRS(I, J).Real
                    CAL = ZTRS(I, J).Imaginary
                    PHAIJ = Math.Atan2(CAL, SAL) * 180 / PI
                End If
                MOTAMP(ModelCal, RunCal, J, I) = ZIJ
                MOTPHA(ModelCal, RunCal, J, I) = PHAIJ
            Next
        Next
    End Sub
    Public Sub GGNCAL(ByVal I, ByVal J, ByVal AK, ByRef ZGX, ByRef ZGY, ByRef ZGZ, ByRef ZGN, ByRef ZTX, ByRef ZTY, ByRef ZTZ, ByRef ZTN)
        Dim H, S, PWAVE, QWAVE, SGM, RR, R, ZQ, AKR, AKQ, J0, J1 As Double
        Dim ZT, ZT1 As Complex
        Dim H1, H2, C1_C As Complex
        ' The outputs accumulate over both passes, so they start at zero.
        ZGX = New Complex(0.0, 0.0)
        ZGY = New Complex(0.0, 0.0)
        ZGZ = New Complex(0.0, 0.0)
        ZGN = New Complex(0.0, 0.0)
        ZTX = New Complex(0.0, 0.0)
        ZTY = New Complex(0.0, 0.0)
        ZTZ = New Complex(0.0, 0.0)
        ZTN = New Complex(0.0, 0.0)
        H = -1.0
        H = -H
        S = -1.0
        For K As Integer = 1 To 2
            S = -S
            RR = XP(I) * H - XP(J)
            SGM = YP(I) * S - YP(J)
            ZQ = ZP(I) + ZP(J)
            R = Math.Sqrt(Math.Pow(RR, 2) + Math.Pow(SGM, 2))
            AKR = AK * R
            AKQ = AK * ZQ
            RWAVE(AKR, AKQ, PWAVE, QWAVE)
            J0 = DJBES(0, AKR)
            J1 = DJBES(1, AKR)
            H1 = New Complex(PWAVE, -PI * Math.Exp(-AKQ) * J0)
            H2 = New Complex(QWAVE, PI * Math.Exp(-AKQ) * J1)
            ' This removes the 1/(k·r) term. When R = 0 and ZQ = 0, the term becomes infinite.
            C1_C = -H1 - 1.0 / Math.Sqrt(AKR * AKR + AKQ * AKQ)
            ' This avoids 0/0 in the radial direction when the two panels share x and y.
            If R <> 0.0 Then
                ZT = New Complex(-AK * (RR * VNDS(1, J) + SGM * VNDS(2, J)) / R * H2.Real, -AK * (RR * VNDS(1, J) + SGM * VNDS(2, J)) / R * H2.Imaginary)
            Else
                ZT = New Complex(0.0, 0.0)
            End If
            ZT1 = ZT + New Complex(AK * VNDS(3, J) * C1_C.Real, AK * VNDS(3, J) * C1_C.Imaginary)

            ZGX = CType(ZGX, Complex) - New Complex(2.0 * AK * H1.Real * H, 2.0 * AK * H1.Imaginary * H)

            ZGY = CType(ZGY, Complex) - New Complex(2.0 * AK * H1.Real * S, 2.0 * AK * H1.Imaginary * S)

            ZGZ = CType(ZGZ, Complex) - New Complex(2.0 * AK * H1.Real, 2.0 * AK * H1.Imaginary)

            ZGN = CType(ZGN, Complex) - New Complex(2.0 * AK * H1.Real * H * S, 2.0 * AK * H1.Imaginary * H * S)

            ZTX = CType(ZTX, Complex) - New Complex(2.0 * AK * ZT1.Real * H, 2.0 * AK * ZT1.Imaginary * H)

            ZTY = CType(ZTY, Complex) - New Complex(2.0 * AK * ZT1.Real * S, 2.0 * AK * ZT1.Imaginary * S)

            ZTZ = CType(ZTZ, Complex) - New Complex(2.0 * AK * ZT1.Real, 2.0 * AK * ZT1.Imaginary)

            ZTN = CType(ZTN, Complex) - New Complex(2.0 * AK * ZT1.Real * H * S, 2.0 * AK * ZT1.Imaginary * H * S)

        Next 'K
    End Sub
End Class
