Imports System.Math
Imports System.Threading.Tasks
Imports System.Numerics

Partial Public Class Main_Form
    Inherits System.Windows.Forms.Form

    Sub GGNCAL_R6(ByVal I, ByVal J, ByVal AK, ByRef ZGX, ByRef ZGY, ByRef ZGZ, ByRef ZGN, ByRef ZTX, ByRef ZTY, ByRef ZTZ, ByRef ZTN)
        Dim ETA, XI, RHO, TMP, TMZ, ARG, RRI, BR0, BI0, BR1, BI1, BR2, BI2, BESSEL0, BESSELD As Double
        ' Outputs are reset here, so each call returns only the two-image sum.
        ZGX = New Complex(0, 0) : ZGY = New Complex(0, 0) : ZGZ = New Complex(0, 0) : ZGN = New Complex(0, 0)
        ZTX = New Complex(0, 0) : ZTY = New Complex(0, 0) : ZTZ = New Complex(0, 0) : ZTN = New Complex(0, 0)
        ' ETA ends at 1 and XI is flipped at the top of the loop, so K=1 uses XI=1 and K=2 uses
        ' XI=-1. These are the images (x,y) and (x,-y) of point I.
        ETA = -1.0# : ETA = -ETA : XI = -1.0#
        For K = 1 To 2
            XI = -XI
            TMP = XP(I) * ETA - XP(J) : TMZ = YP(I) * XI - YP(J) : RRI = ZP(I) + ZP(J)
            RHO = Sqrt(TMP ^ 2 + TMZ ^ 2)
            Dim AKR As Double = AK * RHO
            Dim AKI As Double = AK * RRI
            Call RWAVE_R6(AKR, AKI, BR1, BI1)
            BESSEL0 = DJBES_R6(0, AKR)
            BESSELD = DJBES_R6(1, AKR)
            Dim CJ0 = New Complex(BR1, -PI * Exp(-AKI) * BESSEL0)
            Dim CJ1 = New Complex(BI1, PI * Exp(-AKI) * BESSELD)
            Dim CH0 = -CJ0 - 1 / Sqrt(AKR * AKR + AKI * AKI)

            Dim DP As Complex
            ' At RHO=0 the horizontal direction is undefined, so the horizontal-gradient part is
            ' set to 0.
            If RHO <> 0 Then
                DP = New Complex(-AK * (TMP * VNDS(1, J) + TMZ * VNDS(2, J)) / RHO * CJ1.Real, -AK * (TMP * VNDS(1, J) + TMZ * VNDS(2, J)) / RHO * CJ1.Imaginary)
            Else
                DP = New Complex(0, 0)
            End If
            Dim CJ = DP + New Complex(AK * VNDS(3, J) * CH0.Real, AK * VNDS(3, J) * CH0.Imaginary)
            ' ETA is 1 in both passes. ZGY and ZGN are multiplied by XI, so they get the
            ' difference of the two images, while ZGX and ZGZ get the sum.
            ZGX = CType(ZGX, Complex) - New Complex(2.0 * AK * CJ0.Real * ETA, 2.0 * AK * CJ0.Imaginary * ETA)
            ZGY = CType(ZGY, Complex) - New Complex(2.0 * AK * CJ0.Real * XI, 2.0 * AK * CJ0.Imaginary * XI)
            ZGZ = CType(ZGZ, Complex) - New Complex(2.0 * AK * CJ0.Real, 2.0 * AK * CJ0.Imaginary)
            ZGN = CType(ZGN, Complex) - New Complex(2.0 * AK * CJ0.Real * ETA * XI, 2.0 * AK * CJ0.Imaginary * ETA * XI)
            ZTX = CType(ZTX, Complex) - New Complex(2.0 * AK * CJ.Real * ETA, 2.0 * AK * CJ.Imaginary * ETA)
            ZTY = CType(ZTY, Complex) - New Complex(2.0 * AK * CJ.Real * XI, 2.0 * AK * CJ.Imaginary * XI)
            ZTZ = CType(ZTZ, Complex) - New Complex(2.0 * AK * CJ.Real, 2.0 * AK * CJ.Imaginary)
            ZTN = CType(ZTN, Complex) - New Complex(2.0 * AK * CJ.Real * ETA * XI, 2.0 * AK * CJ.Imaginary * ETA * XI)
        Next
    End Sub

    Sub SDSUB(ByVal NE, ByVal IPRINT)
        ReDim SX(MXP, MXP), SY(MXP, MXP), SZ(MXP, MXP), SN(MXP, MXP), DX(MXP, MXP), DY(MXP, MXP), DZ(MXP, MXP), DN(MXP, MXP)
        Dim NER(6) As Integer

        ' VB's / is floating division and the result is rounded when stored in an Integer. For
        ' NE=10 the bounds come out as 2, 3, 5, 7, 8, 10. Each band starts one past the previous
        ' bound, so the six bands together cover 1..NE with no gap or overlap.
        NER(1) = NE / 6
        NER(2) = (NE / 6) * 2
        NER(3) = (NE / 6) * 3
        NER(4) = (NE / 6) * 4
        NER(5) = (NE / 6) * 5
        NER(6) = (NE / 6) * 6

        ' Static keeps these between calls; time1 is set again before each run.
        Static time1, time2 As Date
        time1 = Now

        ' Friend Class d fills the rows of SX..DN band by band: at, au, av, aw and ax take the
        ' first five bands with SDNEW to SDNEW_R5, FillInfluence the last with SDNEW_R6. Each part
        ' writes only its own rows, so the six run side by side and all are done on return.
        Dim Fill As New d
        Fill.ap = NER
        Fill.aq = NE
        Fill.ar = Me
        Parallel.Invoke(AddressOf Fill.at, AddressOf Fill.au, AddressOf Fill.av, AddressOf Fill.aw, AddressOf Fill.ax, AddressOf Fill.FillInfluence)

        time2 = Now
        Dim diff As TimeSpan = time2.Subtract(time1)
        Debug.Print("Loop SDSUB: " & diff.TotalSeconds.ToString("0.000000"))
    End Sub

    Sub SDNEW(ByVal XI, ByVal YI, ByVal ZI, ByVal X1, ByVal Y1, ByVal Z1, ByRef SIJ, ByRef DIJ) 'potential of source at pt (or triangle) ij at (XI, YI, ZI)
        'SIJ is triangle potential when R singular, else, Sum of potentials for each element triangles for a segment
        'DIJ is segment potential considering triangle elements
        Dim RXMJ, RYMJ, RZMJ, RXMI, RYMI, RZMI, AX, AY, AZ, AMO, ALE, DSIG, DDUB As Double
        Dim XM(4) As Double, YM(4) As Double, ZM(4) As Double
        Dim K, I As Integer

        For I = 1 To 4
            XM(I) = X1(I)
            YM(I) = Y1(I)
            ZM(I) = Z1(I)
        Next

        AMO = (XM(3) - XM(1)) ^ 2 + (YM(3) - YM(1)) ^ 2 + (ZM(3) - ZM(1)) ^ 2
        ALE = (XM(4) - XM(2)) ^ 2 + (YM(4) - YM(2)) ^ 2 + (ZM(4) - ZM(2)) ^ 2
        DDUB = 0.0# : DSIG = 0.0#
        ' AMO is the squared 1-3 distance and ALE the squared 2-4 distance. When vertices 2 and 4
        ' coincide, only the second triangle is used.
        K = 1
        If ALE <= 0.0000000001 Then
            K = 2  'facilitate consideration of right triangles
        End If

        'coordinates of triangle vertices
ib30:    'triangle vertices
        Dim L1, L2, L3 As Integer
        ' K=1 gives vertices 1,2,4 and K=2 gives 4,3,1.
        L1 = 3 * K - 2 : L2 = K + 1 : L3 = 7 - 3 * K

        Dim u, v, W As Double
        u = XM(L1) - XM(L3)
        v = YM(L1) - YM(L3)
        W = ZM(L1) - ZM(L3)

        AX = XM(L2) - XM(L3)
        AY = YM(L2) - YM(L3)
        AZ = ZM(L2) - ZM(L3)

        'obs point to triangle dist
        Dim R1, DOT, XP1, YP1, ZP1, XNOR, YNOR, ZNOR, DOTN As Double
        ' P1 is the foot of the perpendicular from L2 onto edge L3-L1, and DOT is its fraction
        ' along that edge. DOT=0.5 puts P1 at the edge midpoint.
        R1 = u ^ 2 + v ^ 2 + W ^ 2
        DOT = (u * AX + v * AY + W * AZ) / R1
        XP1 = XM(L3) + DOT * u
        YP1 = YM(L3) + DOT * v
        ZP1 = ZM(L3) + DOT * W

        ' The observation point is taken relative to P1. DOTN, DOT21 and DOT31 are its coordinates
        ' along the edge, toward L2, and along the normal C.
        XNOR = XI - XP1
        YNOR = YI - YP1
        ZNOR = ZI - ZP1
        ' R1=0 forces the numerator to zero too, so this catches a zero-length edge before a 0/0.
        If XNOR * u + YNOR * v + ZNOR * W = 0 And R1 = 0 Then
            DOTN = 0
        Else
            DOTN = (XNOR * u + YNOR * v + ZNOR * W) / Sqrt(R1)
        End If    'dist obs pt to pt where normal to face passes thru

        'dist pt to pt where norm to face passes thru
        Dim BX, BY, BZ, R2, XP2, YP2, ZP2, DOT21 As Double
        BX = XM(L2) - XP1
        BY = YM(L2) - YP1
        BZ = ZM(L2) - ZP1
        R2 = BX ^ 2 + BY ^ 2 + BZ ^ 2
        If R2 = 0 And (XNOR * BX + YNOR * BY + ZNOR * BZ = 0) Then
            DOT21 = 0
        Else
            DOT21 = (XNOR * BX + YNOR * BY + ZNOR * BZ) / Sqrt(R2)
        End If

        'dist pt to pt where norm to face passes thru
        Dim CX, CY, CZ, R3, CXP, CYP, CZP, DOT31 As Double
        CX = v * BZ - W * BY
        CY = W * BX - u * BZ
        CZ = u * BY - v * BX
        R3 = CX ^ 2 + CY ^ 2 + CZ ^ 2
        If R3 = 0 And (XNOR * CX + YNOR * CY + ZNOR * CZ = 0) Then
            DOT31 = 0
        Else
            DOT31 = (XNOR * CX + YNOR * CY + ZNOR * CZ) / Sqrt(R3)
        End If

        Dim RO1, RO2, RO3 As Double
        RO1 = (XM(L1) - XP1) ^ 2 + (YM(L1) - YP1) ^ 2 + (ZM(L1) - ZP1) ^ 2
        RO2 = (XM(L2) - XP1) ^ 2 + (YM(L2) - YP1) ^ 2 + (ZM(L2) - ZP1) ^ 2
        RO3 = (XM(L3) - XP1) ^ 2 + (YM(L3) - YP1) ^ 2 + (ZM(L3) - ZP1) ^ 2

        Dim V1(4), V2(4), VX1, VX2, VY1, VY2, DO1, DO2, DO3, DP12, DP23, DP31, DQ12, DQ23, DQ31, MU1, MU2, MU3, MU4, CO1, DSUM, DSUM1 As Double
        ' This is a 2-D frame with P1 at the origin: L3 on the negative axis when DOT>0, L2 on the
        ' second axis, L1 on the positive axis when DOT<1. When DOT=0, P1 is L3 itself and RO3=0.
        V1(1) = -1 * Sign(DOT) * Sqrt(RO3) : V2(1) = 0
        V1(2) = 0.0 : V2(2) = Sqrt(RO2)
        V1(3) = Sign(1 - DOT) * Sqrt(RO1) : V2(3) = 0.0
        ' Repeating the first vertex closes the outline, so the edges run L3 to L2, L2 to L1, L1
        ' to L3.
        V1(4) = V1(1) : V2(4) = V2(1)
        DSUM = 0.0# : DSUM1 = 0.0#
        For I = 1 To 3
            DO1 = V1(I + 1) - V1(I) : DO2 = V2(I + 1) - V2(I)
            VX1 = DOTN - V1(I) : VX2 = DOTN - V1(I + 1)
            VY1 = DOT21 - V2(I) : VY2 = DOT21 - V2(I + 1)
            DP12 = Sqrt(VX1 ^ 2 + VY1 ^ 2 + DOT31 ^ 2)
            DP23 = Sqrt(VX2 ^ 2 + VY2 ^ 2 + DOT31 ^ 2)

            ' Within 1e-6 of the plane the angle term is skipped, so DDUB gets nothing from this
            ' edge.
            If Abs(DOT31) < 0.000001 Then GoTo ib120
            MU1 = DO2 * (VX1 ^ 2 + DOT31 ^ 2) - DO1 * VX1 * VY1
            MU2 = DP12 * DOT31 * DO1
            MU3 = DO2 * (VX2 ^ 2 + DOT31 ^ 2) - DO1 * VX2 * VY2
            MU4 = DP23 * DOT31 * DO1
            ' Atan2 gives the signed angle for this edge, and the three edges are summed.
            DSUM = DSUM + Atan2((MU1 * MU4 - MU3 * MU2), (MU2 * MU4 + MU1 * MU3))
ib120:
            CO1 = Sqrt(DO1 ^ 2 + DO2 ^ 2)
            If VX1 * DO2 - VY1 * DO1 = 0 And CO1 = 0 Then
                DP31 = 0
            Else
                ' DP31 is the signed in-plane distance from the projected point to this edge's
                ' line.
                DP31 = (VX1 * DO2 - VY1 * DO1) / CO1
            End If

            If Abs(DP31) < 0.000001 Then GoTo ib130
            ' The log term is skipped near zero. On the edge itself DP12+DP23 equals CO1, which
            ' would make the denominator zero.
            DSUM1 = DSUM1 + DP31 * Log((DP12 + DP23 + CO1) / (DP12 + DP23 - CO1))
ib130:
        Next I

        DDUB = DDUB + DSUM
        ' The source term is the edge log sum minus the height times the angle sum. Both
        ' accumulate over the triangles used.
        DSIG = DSIG + DSUM1 - DOT31 * DSUM
        ' Stop after the first triangle when vertices 1 and 3 coincide, and always after the
        ' second.
        If AMO <= 0.0000000001 Then GoTo ib60
        If K = 2 Then GoTo ib60
        K = K + 1
        GoTo ib30

ib60:
        SIJ = DSIG
        DIJ = DDUB
    End Sub

End Class
