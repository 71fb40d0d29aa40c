Imports System.Numerics

Partial Public Class Main_Form
    Inherits System.Windows.Forms.Form


    Sub WSOLVE(ByVal WL, ByVal M0)
        ' Each panel I solves 2PI*PHI(I) - SUM PHI(J)*DG/DN(I,J) = - SUM G(I,J)*DPHI/DN(J), where
        ' SX..SN hold the Rankine part of -G, DX..DN that of 2PI - DG/DN, and GGNCAL adds the wave
        ' part. Radiation has DPHI/DN = VNDS/DS. The diffraction columns give the total potential
        ' (incident and scattered), whose right side is 4PI times the incident wave, here
        ' EXP(-K*Z + I*K*(X*COS(BETA) + Y*SIN(BETA))). The half body (Y >= 0) is solved in the four
        ' symmetry classes of Y: X (surge, pitch), Y (sway, roll), Z (heave) and N (yaw); the
        ' incident wave is split the same way by its parity in X and Y.
        Dim AK As Double = PI2 / (WL / MLength)
        Dim NRHS As Integer = 2 + NBETA
        Dim SOLV As New c
        Dim EKZ, CKX, SKX, CKY, SKY As Double

        ReDim ZRFI(6, M0), ZDFX(M0, NBETA), ZDFY(M0, NBETA), ZDFZ(M0, NBETA), ZDFN(M0, NBETA)
        SOLV.ae = Me
        SOLV.n = AK
        SOLV.r = M0
        SOLV.u = NRHS
        SOLV.v = 0.0000000001
        ReDim SOLV.q(6)
        ' Row bands as in SDSUB; rows 1 to q(1) are done here, the other five by ah to al.
        For K As Integer = 1 To 6
            SOLV.q(K) = (M0 / 6) * K
        Next
        ReDim SOLV.x(M0, M0), SOLV.y(M0, M0), SOLV.z(M0, M0), SOLV.w(M0, M0)
        ReDim SOLV.ab(M0, NRHS), SOLV.ac(M0, NRHS), SOLV.ad(M0, NRHS), SOLV.aa(M0, NRHS)

        For K As Integer = 1 To M0
            For J As Integer = 1 To M0
                SOLV.x(K, J) = DX(K, J)
                SOLV.y(K, J) = DY(K, J)
                SOLV.z(K, J) = DZ(K, J)
                SOLV.w(K, J) = DN(K, J)
                ' SX..SN are integrals over panel J, so the normal velocity is VNDS over the area.
                SOLV.ab(K, 1) = SOLV.ab(K, 1) + SX(K, J) * VNDS(1, J) / DS(J)
                SOLV.ab(K, 2) = SOLV.ab(K, 2) + SX(K, J) * VNDS(5, J) / DS(J)
                SOLV.ac(K, 1) = SOLV.ac(K, 1) + SY(K, J) * VNDS(2, J) / DS(J)
                SOLV.ac(K, 2) = SOLV.ac(K, 2) + SY(K, J) * VNDS(4, J) / DS(J)
                SOLV.ad(K, 1) = SOLV.ad(K, 1) + SZ(K, J) * VNDS(3, J) / DS(J)
                SOLV.aa(K, 2) = SOLV.aa(K, 2) + SN(K, J) * VNDS(6, J) / DS(J)
            Next J
            EKZ = 4.0 * PI * Math.Exp(-AK * ZP(K))
            For IB As Integer = 1 To NBETA
                CKX = Math.Cos(AK * XP(K) * Math.Cos(BETA(IB)))
                SKX = Math.Sin(AK * XP(K) * Math.Cos(BETA(IB)))
                CKY = Math.Cos(AK * YP(K) * Math.Sin(BETA(IB)))
                SKY = Math.Sin(AK * YP(K) * Math.Sin(BETA(IB)))
                SOLV.ab(K, 2 + IB) = New Complex(0.0, EKZ * SKX * CKY)
                SOLV.ac(K, 2 + IB) = New Complex(0.0, EKZ * CKX * SKY)
                SOLV.ad(K, 2 + IB) = New Complex(EKZ * CKX * CKY, 0.0)
                SOLV.aa(K, 2 + IB) = New Complex(-EKZ * SKX * SKY, 0.0)
            Next IB
        Next K

        ' Wave part of the rows: 1 to q(1) with the plain GGNCAL (on SAVE), the rest by c.
        Parallel.Invoke(
            Sub()
                Dim ZGX, ZGY, ZGZ, ZGN, ZTX, ZTY, ZTZ, ZTN As Complex
                For K As Integer = 1 To SOLV.q(1)
                    For J As Integer = 1 To M0
                        GGNCAL(K, J, AK, ZGX, ZGY, ZGZ, ZGN, ZTX, ZTY, ZTZ, ZTN)
                        SOLV.x(K, J) = SOLV.x(K, J) + ZTX
                        SOLV.y(K, J) = SOLV.y(K, J) + ZTY
                        SOLV.z(K, J) = SOLV.z(K, J) + ZTZ
                        SOLV.w(K, J) = SOLV.w(K, J) + ZTN
                        SOLV.ab(K, 1) = SOLV.ab(K, 1) + ZGX * VNDS(1, J)
                        SOLV.ac(K, 1) = SOLV.ac(K, 1) + ZGY * VNDS(2, J)
                        SOLV.ad(K, 1) = SOLV.ad(K, 1) + ZGZ * VNDS(3, J)
                        SOLV.ac(K, 2) = SOLV.ac(K, 2) + ZGY * VNDS(4, J)
                        SOLV.ab(K, 2) = SOLV.ab(K, 2) + ZGX * VNDS(5, J)
                        SOLV.aa(K, 2) = SOLV.aa(K, 2) + ZGN * VNDS(6, J)
                        If BackgroundWorker1.CancellationPending = True Then Exit Sub
                    Next J
                Next K
            End Sub,
            AddressOf SOLV.ah, AddressOf SOLV.ai, AddressOf SOLV.aj, AddressOf SOLV.ak, AddressOf SOLV.al)
        ' A stopped run leaves the rows half summed: the potentials stay zero.
        If BackgroundWorker1.CancellationPending = True Then Exit Sub

        ' am, an and ao solve the X, Y and Z classes; the yaw class is solved alongside.
        Parallel.Invoke(AddressOf SOLV.am, AddressOf SOLV.an, AddressOf SOLV.ao,
            Sub()
                ZSWEEP(MXP, M0, SOLV.w, SOLV.aa, NRHS, SOLV.v)
                If Complex.Abs(SOLV.w(1, 1)) < SOLV.v Then ErrorRcd = ErrorRcd + Space(30) + "*** ERROR *** SIMULTANEOUS EQUATION FOR (YAW) WAS UNSOLVABLE" & vbCrLf & vbCrLf
            End Sub)

        For K As Integer = 1 To M0
            ZRFI(1, K) = SOLV.ab(K, 1)
            ZRFI(2, K) = SOLV.ac(K, 1)
            ZRFI(3, K) = SOLV.ad(K, 1)
            ZRFI(4, K) = SOLV.ac(K, 2)
            ZRFI(5, K) = SOLV.ab(K, 2)
            ZRFI(6, K) = SOLV.aa(K, 2)
            For IB As Integer = 1 To NBETA
                ZDFX(K, IB) = SOLV.ab(K, 2 + IB)
                ZDFY(K, IB) = SOLV.ac(K, 2 + IB)
                ZDFZ(K, IB) = SOLV.ad(K, 2 + IB)
                ZDFN(K, IB) = SOLV.aa(K, 2 + IB)
            Next IB
        Next K
    End Sub

    Sub WFORCE(ByVal WL, ByVal M0, ByVal M00)
        ' Over the whole body, twice the half body: A(I,J) - I*B(I,J)/W = -RHO * INT PHI(J)*N(I) dS,
        ' over RHO*VOL*L^n (RNON = L^3/VOL) as MOTION and CHECK take AA and BB. With the incident
        ' potential -I*G/W times the wave of WSOLVE, as KOCHIN adds the motions to it, the pressure
        ' per unit wave amplitude is -RHO*G*PHI and F(I) = -INT p*N(I) dS = RHO*G * INT PHI*N(I) dS.
        ' ZRKOCH keeps that integral, which Haskind-Newman gives as the Kochin function at BETA, and
        ' ZEXF = ZRKOCH * L^2/AW (DNON) is F over RHO*G*AW*L^n.
        Dim ZS As Complex

        ReDim AA(6, 6), BB(6, 6), BPRES(6, 6), ZEXF(6, NBETA), ZRKOCH(6, NBETA)
        ' Modes 1, 3 and 5 are even in Y and 2, 4 and 6 odd, so only pairs of like parity couple.
        For I As Integer = 1 To 6
            For J As Integer = 1 To 6
                If (I + J) Mod 2 = 0 Then
                    ZS = New Complex(0.0, 0.0)
                    For K As Integer = 1 To M0
                        ZS = ZS + ZRFI(J, K) * VNDS(I, K)
                    Next K
                    AA(I, J) = -2.0 * RNON * ZS.Real
                    BB(I, J) = 2.0 * RNON * ZS.Imaginary
                    BPRES(I, J) = BB(I, J)
                End If
            Next J
        Next I

        For IB As Integer = 1 To NBETA
            For I As Integer = 1 To 6
                ZS = New Complex(0.0, 0.0)
                For K As Integer = 1 To M0
                    If I Mod 2 = 1 Then
                        ZS = ZS + (ZDFX(K, IB) + ZDFZ(K, IB)) * VNDS(I, K)
                    Else
                        ZS = ZS + (ZDFY(K, IB) + ZDFN(K, IB)) * VNDS(I, K)
                    End If
                Next K
                ZRKOCH(I, IB) = 2.0 * ZS
                ZEXF(I, IB) = DNON * ZRKOCH(I, IB)
            Next I
        Next IB

        If M00 = 0 Then Return
        For I As Integer = 1 To 6
            For J As Integer = 1 To 6
                AddMass(ModelCal, RunCal, I, J) = AA(I, J)
                Damping(ModelCal, RunCal, I, J) = BB(I, J)
            Next J
        Next I
        For IB As Integer = 1 To NBETA
            For I As Integer = 1 To 6
                FORAMP(ModelCal, RunCal, IB, I) = Complex.Abs(ZEXF(I, IB))
                If FORAMP(ModelCal, RunCal, IB, I) = 0 Then
                    FORPHA(ModelCal, RunCal, IB, I) = 0.0
                Else
                    FORPHA(ModelCal, RunCal, IB, I) = Math.Atan2(ZEXF(I, IB).Imaginary, ZEXF(I, IB).Real) * 180 / PI
                End If
            Next I
            ' Pressure over RHO*G*amplitude on each panel, one part per symmetry class.
            For K As Integer = 1 To M0
                PresDistX(ModelCal, RunCal, IB, K) = -ZDFX(K, IB)
                PresDistY(ModelCal, RunCal, IB, K) = -ZDFY(K, IB)
                PresDistZ(ModelCal, RunCal, IB, K) = -ZDFZ(K, IB)
                PresDistN(ModelCal, RunCal, IB, K) = -ZDFN(K, IB)
            Next K
        Next IB
    End Sub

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

    Sub ZSWEEP(ByVal MXP As Integer, ByVal N As Integer, ByVal A(,) As Complex, ByVal B(,) As Complex, ByVal NRHS As Integer, ByVal EPS As Double)
        ' Gaussian elimination with partial pivoting on A(1..N,1..N); the solutions replace the
        ' NRHS columns of B. A pivot below EPS stops the sweep with A(1,1) set to zero, which the
        ' callers report as unsolvable.
        Dim IP As Integer
        Dim AMAX As Double
        Dim ZT, ZPIV As Complex
        For K As Integer = 1 To N
            IP = K
            AMAX = Complex.Abs(A(K, K))
            For I As Integer = K + 1 To N
                If Complex.Abs(A(I, K)) > AMAX Then
                    IP = I
                    AMAX = Complex.Abs(A(I, K))
                End If
            Next I
            If AMAX < EPS Then
                A(1, 1) = New Complex(0.0, 0.0)
                Exit Sub
            End If
            If IP <> K Then
                For J As Integer = 1 To N
                    ZT = A(K, J) : A(K, J) = A(IP, J) : A(IP, J) = ZT
                Next J
                For J As Integer = 1 To NRHS
                    ZT = B(K, J) : B(K, J) = B(IP, J) : B(IP, J) = ZT
                Next J
            End If
            ZPIV = 1.0 / A(K, K)
            For I As Integer = K + 1 To N
                ZT = A(I, K) * ZPIV
                For J As Integer = K + 1 To N
                    A(I, J) = A(I, J) - ZT * A(K, J)
                Next J
                For J As Integer = 1 To NRHS
                    B(I, J) = B(I, J) - ZT * B(K, J)
                Next J
            Next I
        Next K
        For K As Integer = N To 1 Step -1
            For J As Integer = 1 To NRHS
                ZT = B(K, J)
                For I As Integer = K + 1 To N
                    ZT = ZT - A(K, I) * B(I, J)
                Next I
                B(K, J) = ZT / A(K, K)
            Next J
        Next K
    End Sub
End Class
