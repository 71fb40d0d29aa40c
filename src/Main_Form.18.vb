' Computes two geometric influence sums of a four-corner planar panel at one field point: an angle
' sum returned through DIJ, and a sum of edge log terms minus height times angle returned through
' SIJ. The panel is split into the triangles (1,2,4) and (4,3,1), and a triangle is dropped when
' its corners collapse. Each triangle gets its own local frame, and the field point's coordinates
' in that frame drive a three-edge loop that adds the per-edge terms. SDNEW_R2 through SDNEW_R5
' run identical steps, keep no shared state and can be called in any order.
Imports System.Math
Imports System.Numerics

Partial Public Class Main_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' XI, YI, ZI is the field point, and X1, Y1, Z1 hold the corner coordinates at indices 1 to 4,
    ''' read late-bound. Triangle totals are summed and written to the ByRef outputs only at the
    ''' end.
    ''' </summary>
    Public Sub SDNEW_R2(XI As Object, YI As Object, ZI As Object, X1 As Object, Y1 As Object, Z1 As Object, ByRef SIJ As Object, ByRef DIJ As Object)

        Dim D1SQ, ELSQ, HSQ, NSQ, TPAR, D2SQ, BN1, BN2, D13SQ, D24SQ, D3SQ, SOLID, DV, DU, SUMD As Double
        Dim ITRI, I1, I2, I3 As Integer
        Dim HX, HY, HZ, DX, DY, DZ, PX, PY, PZ, NX, NY, NZ, R1, R2, AN1, AN2, SEG, SLOG, SUMS, DIST As Double
        Dim UMT1() As Double = New Double(4) {}
        Dim VMT1() As Double = New Double(4) {}
        Dim CMT() As Double = New Double(4) {}
        Dim EX, FX, U1, U2, XL As Double
        Dim BMT() As Double = New Double(4) {}
        Dim EY, FY, V1, V2, YL As Double
        Dim AMT() As Double = New Double(4) {}
        Dim EZ, FZ, ZL As Double
        Dim J, N As Integer

        ' Copies the corners into local Double arrays using 1-based indexing, so index 0 stays
        ' unused and each argument must accept indices 1 through 4.
        For J = 1 To 4
            CMT(J) = X1(J)
            BMT(J) = Y1(J)
            AMT(J) = Z1(J)
        Next J
        ' These squared lengths of the 1–3 and 2–4 spans detect collapsed corners, which would
        ' make one of the two triangles degenerate.
        D13SQ = (CMT(3) - CMT(1)) ^ 2 + (BMT(3) - BMT(1)) ^ 2 + (AMT(3) - AMT(1)) ^ 2
        D24SQ = (CMT(4) - CMT(2)) ^ 2 + (BMT(4) - BMT(2)) ^ 2 + (AMT(4) - AMT(2)) ^ 2
        SUMD = 0
        SUMS = 0
        ITRI = 1
        ' When corners 2 and 4 coincide, triangle (1,2,4) has no area, so the loop starts directly
        ' at the second triangle.
        If D24SQ <= 0.0000000001 Then ITRI = 2
        Do
            ' ITRI 1 gives I1=1, I2=2, I3=4, and ITRI 2 gives I1=4, I2=3, I3=1. Edge I3→I1 is the
            ' base, and I2 is the apex.
            I1 = 3 * ITRI - 2
            I2 = ITRI + 1
            I3 = 7 - 3 * ITRI
            EX = CMT(I1) - CMT(I3)
            EY = BMT(I1) - BMT(I3)
            EZ = AMT(I1) - AMT(I3)
            FX = CMT(I2) - CMT(I3)
            FY = BMT(I2) - BMT(I3)
            FZ = AMT(I2) - AMT(I3)
            ELSQ = EX ^ 2 + EY ^ 2 + EZ ^ 2
            ' TPAR is where the apex projects onto the base line. For example, I3=(0,0,0),
            ' I1=(2,0,0) and I2=(0.5,1,0) give TPAR=1/4=0.25 and foot P=(0.5,0,0). A zero-length
            ' base makes TPAR NaN, and Math.Sign further down throws on NaN.
            TPAR = (EX * FX + EY * FY + EZ * FZ) / ELSQ
            PX = CMT(I3) + TPAR * EX
            PY = BMT(I3) + TPAR * EY
            PZ = AMT(I3) + TPAR * EZ
            DX = XI - PX
            DY = YI - PY
            DZ = ZI - PZ
            ' XL is the field point's coordinate along the unit base direction, measured from P.
            ' The branch returns 0 in place of the indeterminate 0/0.
            If DX * EX + DY * EY + DZ * EZ = 0 And ELSQ = 0 Then
                XL = 0
            Else
                XL = (DX * EX + DY * EY + DZ * EZ) / Sqrt(ELSQ)
            End If
            ' H runs from the foot P to the apex, so it is perpendicular to the base and becomes
            ' the local second axis. YL is the field point's coordinate along it.
            HX = CMT(I2) - PX
            HY = BMT(I2) - PY
            HZ = AMT(I2) - PZ
            HSQ = HX ^ 2 + HY ^ 2 + HZ ^ 2
            If HSQ = 0 And DX * HX + DY * HY + DZ * HZ = 0 Then
                YL = 0
            Else
                YL = (DX * HX + DY * HY + DZ * HZ) / Sqrt(HSQ)
            End If
            ' N = E × H is normal to the triangle, so ZL is the signed height of the field point
            ' above the triangle's plane. Its sign follows the vertex order I3, I1, I2.
            NX = EY * HZ - EZ * HY
            NY = EZ * HX - EX * HZ
            NZ = EX * HY - EY * HX
            NSQ = NX ^ 2 + NY ^ 2 + NZ ^ 2
            If NSQ = 0 And DX * NX + DY * NY + DZ * NZ = 0 Then
                ZL = 0
            Else
                ZL = (DX * NX + DY * NY + DZ * NZ) / Sqrt(NSQ)
            End If
            D1SQ = (CMT(I1) - PX) ^ 2 + (BMT(I1) - PY) ^ 2 + (AMT(I1) - PZ) ^ 2
            D2SQ = (CMT(I2) - PX) ^ 2 + (BMT(I2) - PY) ^ 2 + (AMT(I2) - PZ) ^ 2
            D3SQ = (CMT(I3) - PX) ^ 2 + (BMT(I3) - PY) ^ 2 + (AMT(I3) - PZ) ^ 2
            ' The triangle in local 2D coordinates is I3 at (-TPAR·|E|, 0), the apex I2 at (0,
            ' |H|) and I1 at ((1-TPAR)·|E|, 0). In the example, that gives (-0.5, 0), (0, 1) and
            ' (1.5, 0).
            UMT1(1) = -1 * Sign(TPAR) * Sqrt(D3SQ)
            VMT1(1) = 0
            UMT1(2) = 0
            VMT1(2) = Sqrt(D2SQ)
            UMT1(3) = Sign(1 - TPAR) * Sqrt(D1SQ)
            VMT1(3) = 0
            ' Repeating vertex 1 as entry 4 closes the outline, so edge N always runs from entry N
            ' to entry N+1.
            UMT1(4) = UMT1(1)
            VMT1(4) = VMT1(1)
            SOLID = 0
            SLOG = 0
            For N = 1 To 3
                DU = UMT1(N + 1) - UMT1(N)
                DV = VMT1(N + 1) - VMT1(N)
                U1 = XL - UMT1(N)
                U2 = XL - UMT1(N + 1)
                V1 = YL - VMT1(N)
                V2 = YL - VMT1(N + 1)
                R1 = Sqrt(U1 ^ 2 + V1 ^ 2 + ZL ^ 2)
                R2 = Sqrt(U2 ^ 2 + V2 ^ 2 + ZL ^ 2)
                ' A field point within 1e-6 of the plane adds no angle term, which also avoids BN1
                ' and BN2 being zero.
                If Not (Abs(ZL) < 0.000001) Then
                    AN1 = DV * (U1 ^ 2 + ZL ^ 2) - DU * U1 * V1
                    BN1 = R1 * ZL * DU
                    AN2 = DV * (U2 ^ 2 + ZL ^ 2) - DU * U2 * V2
                    BN2 = R2 * ZL * DU
                    ' atan2(a1·b2 − a2·b1, b1·b2 + a1·a2) equals atan2(AN1, BN1) − atan2(AN2,
                    ' BN2). This folds the two endpoint angles into one call whose result stays
                    ' within (−π, π].
                    SOLID = SOLID + Atan2(AN1 * BN2 - AN2 * BN1, BN1 * BN2 + AN1 * AN2)
                End If
                SEG = Sqrt(DU ^ 2 + DV ^ 2)
                ' DIST is the signed perpendicular distance from the projected field point to the
                ' edge's line, found as a 2D cross product divided by the edge length. A
                ' zero-length edge with a zero cross product yields 0.
                If U1 * DV - V1 * DU = 0 And SEG = 0 Then
                    DIST = 0
                Else
                    DIST = (U1 * DV - V1 * DU) / SEG
                End If
                ' Skipping the log term near the edge line also guards the case where the point
                ' lies on the edge. There R1 + R2 equals SEG, and the denominator would be zero.
                If Not (Abs(DIST) < 0.000001) Then
                    SLOG = SLOG + DIST * Log((R1 + R2 + SEG) / (R1 + R2 - SEG))
                End If
            Next N
            SUMD = SUMD + SOLID
            ' Each triangle adds its log sum minus its height times its angle sum to SUMS. The
            ' angle sum goes to SUMD.
            SUMS = SUMS + SLOG - ZL * SOLID
            ' When corners 1 and 3 coincide, triangle (4,3,1) is degenerate, so only the first
            ' triangle is used. If ITRI started at 2, the second test ends the loop after one
            ' pass.
            If D13SQ <= 0.0000000001 Then Exit Do
            If ITRI = 2 Then Exit Do
            ITRI = ITRI + 1
        Loop
        ' Outputs are set only after every triangle is processed, so a caller never sees partial
        ' sums.
        SIJ = SUMS
        DIJ = SUMD

    End Sub
    ''' <summary>
    ''' Performs exactly the computation of SDNEW_R2 and returns the same SIJ and DIJ for the same
    ''' field point and corner arrays.
    ''' </summary>
    Public Sub SDNEW_R3(XI As Object, YI As Object, ZI As Object, X1 As Object, Y1 As Object, Z1 As Object, ByRef SIJ As Object, ByRef DIJ As Object)

        Dim D1SQ, ELSQ, HSQ, NSQ, TPAR, D2SQ, BN1, BN2, D13SQ, D24SQ, D3SQ, SOLID, DV, DU, SUMD As Double
        Dim ITRI, I1, I2, I3 As Integer
        Dim HX, HY, HZ, DX, DY, DZ, PX, PY, PZ, NX, NY, NZ, R1, R2, AN1, AN2, SEG, SLOG, SUMS, DIST As Double
        Dim UMT1() As Double = New Double(4) {}
        Dim VMT1() As Double = New Double(4) {}
        Dim CMT() As Double = New Double(4) {}
        Dim EX, FX, U1, U2, XL As Double
        Dim BMT() As Double = New Double(4) {}
        Dim EY, FY, V1, V2, YL As Double
        Dim AMT() As Double = New Double(4) {}
        Dim EZ, FZ, ZL As Double
        Dim J, N As Integer

        For J = 1 To 4
            CMT(J) = X1(J)
            BMT(J) = Y1(J)
            AMT(J) = Z1(J)
        Next J
        D13SQ = (CMT(3) - CMT(1)) ^ 2 + (BMT(3) - BMT(1)) ^ 2 + (AMT(3) - AMT(1)) ^ 2
        D24SQ = (CMT(4) - CMT(2)) ^ 2 + (BMT(4) - BMT(2)) ^ 2 + (AMT(4) - AMT(2)) ^ 2
        SUMD = 0
        SUMS = 0
        ITRI = 1
        ' With corners 2 and 4 merged, only triangle (4,3,1) is evaluated. The exit checks after
        ' the edge loop stop it after that single pass.
        If D24SQ <= 0.0000000001 Then ITRI = 2
        Do
            I1 = 3 * ITRI - 2
            I2 = ITRI + 1
            I3 = 7 - 3 * ITRI
            EX = CMT(I1) - CMT(I3)
            EY = BMT(I1) - BMT(I3)
            EZ = AMT(I1) - AMT(I3)
            FX = CMT(I2) - CMT(I3)
            FY = BMT(I2) - BMT(I3)
            FZ = AMT(I2) - AMT(I3)
            ELSQ = EX ^ 2 + EY ^ 2 + EZ ^ 2
            ' The apex's projection parameter locates the foot P on the base line. TPAR below 0 or
            ' above 1 places P outside the base segment, which the Sign factors below account for.
            TPAR = (EX * FX + EY * FY + EZ * FZ) / ELSQ
            PX = CMT(I3) + TPAR * EX
            PY = BMT(I3) + TPAR * EY
            PZ = AMT(I3) + TPAR * EZ
            DX = XI - PX
            DY = YI - PY
            DZ = ZI - PZ
            If DX * EX + DY * EY + DZ * EZ = 0 And ELSQ = 0 Then
                XL = 0
            Else
                XL = (DX * EX + DY * EY + DZ * EZ) / Sqrt(ELSQ)
            End If
            HX = CMT(I2) - PX
            HY = BMT(I2) - PY
            HZ = AMT(I2) - PZ
            HSQ = HX ^ 2 + HY ^ 2 + HZ ^ 2
            If HSQ = 0 And DX * HX + DY * HY + DZ * HZ = 0 Then
                YL = 0
            Else
                YL = (DX * HX + DY * HY + DZ * HZ) / Sqrt(HSQ)
            End If
            NX = EY * HZ - EZ * HY
            NY = EZ * HX - EX * HZ
            NZ = EX * HY - EY * HX
            NSQ = NX ^ 2 + NY ^ 2 + NZ ^ 2
            If NSQ = 0 And DX * NX + DY * NY + DZ * NZ = 0 Then
                ZL = 0
            Else
                ZL = (DX * NX + DY * NY + DZ * NZ) / Sqrt(NSQ)
            End If
            D1SQ = (CMT(I1) - PX) ^ 2 + (BMT(I1) - PY) ^ 2 + (AMT(I1) - PZ) ^ 2
            D2SQ = (CMT(I2) - PX) ^ 2 + (BMT(I2) - PY) ^ 2 + (AMT(I2) - PZ) ^ 2
            D3SQ = (CMT(I3) - PX) ^ 2 + (BMT(I3) - PY) ^ 2 + (AMT(I3) - PZ) ^ 2
            UMT1(1) = -1 * Sign(TPAR) * Sqrt(D3SQ)
            VMT1(1) = 0
            UMT1(2) = 0
            VMT1(2) = Sqrt(D2SQ)
            UMT1(3) = Sign(1 - TPAR) * Sqrt(D1SQ)
            VMT1(3) = 0
            UMT1(4) = UMT1(1)
            VMT1(4) = VMT1(1)
            SOLID = 0
            SLOG = 0
            For N = 1 To 3
                DU = UMT1(N + 1) - UMT1(N)
                DV = VMT1(N + 1) - VMT1(N)
                U1 = XL - UMT1(N)
                U2 = XL - UMT1(N + 1)
                V1 = YL - VMT1(N)
                V2 = YL - VMT1(N + 1)
                R1 = Sqrt(U1 ^ 2 + V1 ^ 2 + ZL ^ 2)
                R2 = Sqrt(U2 ^ 2 + V2 ^ 2 + ZL ^ 2)
                If Not (Abs(ZL) < 0.000001) Then
                    AN1 = DV * (U1 ^ 2 + ZL ^ 2) - DU * U1 * V1
                    BN1 = R1 * ZL * DU
                    AN2 = DV * (U2 ^ 2 + ZL ^ 2) - DU * U2 * V2
                    BN2 = R2 * ZL * DU
                    ' Each edge adds the difference of its two endpoint angles. Over the closed
                    ' outline, these sum to the triangle's solid-angle term at the field point.
                    SOLID = SOLID + Atan2(AN1 * BN2 - AN2 * BN1, BN1 * BN2 + AN1 * AN2)
                End If
                SEG = Sqrt(DU ^ 2 + DV ^ 2)
                If U1 * DV - V1 * DU = 0 And SEG = 0 Then
                    DIST = 0
                Else
                    DIST = (U1 * DV - V1 * DU) / SEG
                End If
                If Not (Abs(DIST) < 0.000001) Then
                    ' The ratio (R1+R2+SEG)/(R1+R2−SEG) is at least 1 by the triangle inequality,
                    ' so the log is non-negative. DIST supplies the sign.
                    SLOG = SLOG + DIST * Log((R1 + R2 + SEG) / (R1 + R2 - SEG))
                End If
            Next N
            SUMD = SUMD + SOLID
            SUMS = SUMS + SLOG - ZL * SOLID
            If D13SQ <= 0.0000000001 Then Exit Do
            If ITRI = 2 Then Exit Do
            ITRI = ITRI + 1
        Loop
        SIJ = SUMS
        DIJ = SUMD
    End Sub
    ''' <summary>
    ''' Performs the same triangle-by-triangle summation as SDNEW_R2. Its only inputs are its
    ''' arguments, so results match for identical arguments.
    ''' </summary>
    Public Sub SDNEW_R4(XI As Object, YI As Object, ZI As Object, X1 As Object, Y1 As Object, Z1 As Object, ByRef SIJ As Object, ByRef DIJ As Object)

        Dim D1SQ, ELSQ, HSQ, NSQ, TPAR, D2SQ, BN1, BN2, D13SQ, D24SQ, D3SQ, SOLID, DV, DU, SUMD As Double
        Dim ITRI, I1, I2, I3 As Integer
        Dim HX, HY, HZ, DX, DY, DZ, PX, PY, PZ, NX, NY, NZ, R1, R2, AN1, AN2, SEG, SLOG, SUMS, DIST As Double
        Dim UMT1() As Double = New Double(4) {}
        Dim VMT1() As Double = New Double(4) {}
        Dim CMT() As Double = New Double(4) {}
        Dim EX, FX, U1, U2, XL As Double
        Dim BMT() As Double = New Double(4) {}
        Dim EY, FY, V1, V2, YL As Double
        Dim AMT() As Double = New Double(4) {}
        Dim EZ, FZ, ZL As Double
        Dim J, N As Integer

        For J = 1 To 4
            CMT(J) = X1(J)
            BMT(J) = Y1(J)
            AMT(J) = Z1(J)
        Next J
        D13SQ = (CMT(3) - CMT(1)) ^ 2 + (BMT(3) - BMT(1)) ^ 2 + (AMT(3) - AMT(1)) ^ 2
        D24SQ = (CMT(4) - CMT(2)) ^ 2 + (BMT(4) - BMT(2)) ^ 2 + (AMT(4) - AMT(2)) ^ 2
        SUMD = 0
        SUMS = 0
        ITRI = 1
        If D24SQ <= 0.0000000001 Then ITRI = 2
        Do
            I1 = 3 * ITRI - 2
            I2 = ITRI + 1
            I3 = 7 - 3 * ITRI
            EX = CMT(I1) - CMT(I3)
            EY = BMT(I1) - BMT(I3)
            EZ = AMT(I1) - AMT(I3)
            FX = CMT(I2) - CMT(I3)
            FY = BMT(I2) - BMT(I3)
            FZ = AMT(I2) - AMT(I3)
            ELSQ = EX ^ 2 + EY ^ 2 + EZ ^ 2
            ' For the apex I2, (E·F)/|E|² is the fraction of the base at which the perpendicular
            ' from the apex meets it. For example, 0.25 means a quarter of the way from I3 to I1.
            TPAR = (EX * FX + EY * FY + EZ * FZ) / ELSQ
            PX = CMT(I3) + TPAR * EX
            PY = BMT(I3) + TPAR * EY
            PZ = AMT(I3) + TPAR * EZ
            DX = XI - PX
            DY = YI - PY
            DZ = ZI - PZ
            If DX * EX + DY * EY + DZ * EZ = 0 And ELSQ = 0 Then
                XL = 0
            Else
                XL = (DX * EX + DY * EY + DZ * EZ) / Sqrt(ELSQ)
            End If
            HX = CMT(I2) - PX
            HY = BMT(I2) - PY
            HZ = AMT(I2) - PZ
            HSQ = HX ^ 2 + HY ^ 2 + HZ ^ 2
            If HSQ = 0 And DX * HX + DY * HY + DZ * HZ = 0 Then
                YL = 0
            Else
                YL = (DX * HX + DY * HY + DZ * HZ) / Sqrt(HSQ)
            End If
            NX = EY * HZ - EZ * HY
            NY = EZ * HX - EX * HZ
            NZ = EX * HY - EY * HX
            NSQ = NX ^ 2 + NY ^ 2 + NZ ^ 2
            If NSQ = 0 And DX * NX + DY * NY + DZ * NZ = 0 Then
                ZL = 0
            Else
                ZL = (DX * NX + DY * NY + DZ * NZ) / Sqrt(NSQ)
            End If
            D1SQ = (CMT(I1) - PX) ^ 2 + (BMT(I1) - PY) ^ 2 + (AMT(I1) - PZ) ^ 2
            D2SQ = (CMT(I2) - PX) ^ 2 + (BMT(I2) - PY) ^ 2 + (AMT(I2) - PZ) ^ 2
            D3SQ = (CMT(I3) - PX) ^ 2 + (BMT(I3) - PY) ^ 2 + (AMT(I3) - PZ) ^ 2
            UMT1(1) = -1 * Sign(TPAR) * Sqrt(D3SQ)
            VMT1(1) = 0
            UMT1(2) = 0
            VMT1(2) = Sqrt(D2SQ)
            ' Sign(1 − TPAR) puts I1 on the positive local axis when the foot lies before it and
            ' flips it when the foot lies beyond. When TPAR equals 1, Sign gives 0, which matches
            ' D1SQ being 0 there.
            UMT1(3) = Sign(1 - TPAR) * Sqrt(D1SQ)
            VMT1(3) = 0
            UMT1(4) = UMT1(1)
            VMT1(4) = VMT1(1)
            SOLID = 0
            SLOG = 0
            For N = 1 To 3
                DU = UMT1(N + 1) - UMT1(N)
                DV = VMT1(N + 1) - VMT1(N)
                U1 = XL - UMT1(N)
                U2 = XL - UMT1(N + 1)
                V1 = YL - VMT1(N)
                V2 = YL - VMT1(N + 1)
                R1 = Sqrt(U1 ^ 2 + V1 ^ 2 + ZL ^ 2)
                R2 = Sqrt(U2 ^ 2 + V2 ^ 2 + ZL ^ 2)
                If Not (Abs(ZL) < 0.000001) Then
                    AN1 = DV * (U1 ^ 2 + ZL ^ 2) - DU * U1 * V1
                    BN1 = R1 * ZL * DU
                    AN2 = DV * (U2 ^ 2 + ZL ^ 2) - DU * U2 * V2
                    BN2 = R2 * ZL * DU
                    SOLID = SOLID + Atan2(AN1 * BN2 - AN2 * BN1, BN1 * BN2 + AN1 * AN2)
                End If
                SEG = Sqrt(DU ^ 2 + DV ^ 2)
                If U1 * DV - V1 * DU = 0 And SEG = 0 Then
                    DIST = 0
                Else
                    DIST = (U1 * DV - V1 * DU) / SEG
                End If
                If Not (Abs(DIST) < 0.000001) Then
                    SLOG = SLOG + DIST * Log((R1 + R2 + SEG) / (R1 + R2 - SEG))
                End If
            Next N
            SUMD = SUMD + SOLID
            ' The height-times-angle product is subtracted per triangle with that triangle's own
            ' ZL, because the two triangles of a non-planar panel can have different normals.
            SUMS = SUMS + SLOG - ZL * SOLID
            If D13SQ <= 0.0000000001 Then Exit Do
            If ITRI = 2 Then Exit Do
            ITRI = ITRI + 1
        Loop
        SIJ = SUMS
        DIJ = SUMD
    End Sub
    ''' <summary>
    ''' Repeats the SDNEW_R2 computation unchanged and reports its two sums through SIJ and DIJ.
    ''' </summary>
    Public Sub SDNEW_R5(XI As Object, YI As Object, ZI As Object, X1 As Object, Y1 As Object, Z1 As Object, ByRef SIJ As Object, ByRef DIJ As Object)

        Dim D1SQ, ELSQ, HSQ, NSQ, TPAR, D2SQ, BN1, BN2, D13SQ, D24SQ, D3SQ, SOLID, DV, DU, SUMD As Double
        Dim ITRI, I1, I2, I3 As Integer
        Dim HX, HY, HZ, DX, DY, DZ, PX, PY, PZ, NX, NY, NZ, R1, R2, AN1, AN2, SEG, SLOG, SUMS, DIST As Double
        Dim UMT1() As Double = New Double(4) {}
        Dim VMT1() As Double = New Double(4) {}
        Dim CMT() As Double = New Double(4) {}
        Dim EX, FX, U1, U2, XL As Double
        Dim BMT() As Double = New Double(4) {}
        Dim EY, FY, V1, V2, YL As Double
        Dim AMT() As Double = New Double(4) {}
        Dim EZ, FZ, ZL As Double
        Dim J, N As Integer

        For J = 1 To 4
            CMT(J) = X1(J)
            BMT(J) = Y1(J)
            AMT(J) = Z1(J)
        Next J
        D13SQ = (CMT(3) - CMT(1)) ^ 2 + (BMT(3) - BMT(1)) ^ 2 + (AMT(3) - AMT(1)) ^ 2
        D24SQ = (CMT(4) - CMT(2)) ^ 2 + (BMT(4) - BMT(2)) ^ 2 + (AMT(4) - AMT(2)) ^ 2
        SUMD = 0
        SUMS = 0
        ITRI = 1
        ' A threshold of 1e-10 on squared length treats corners closer than about 1e-5 apart as
        ' one point.
        If D24SQ <= 0.0000000001 Then ITRI = 2
        Do
            I1 = 3 * ITRI - 2
            I2 = ITRI + 1
            I3 = 7 - 3 * ITRI
            EX = CMT(I1) - CMT(I3)
            EY = BMT(I1) - BMT(I3)
            EZ = AMT(I1) - AMT(I3)
            FX = CMT(I2) - CMT(I3)
            FY = BMT(I2) - BMT(I3)
            FZ = AMT(I2) - AMT(I3)
            ELSQ = EX ^ 2 + EY ^ 2 + EZ ^ 2
            TPAR = (EX * FX + EY * FY + EZ * FZ) / ELSQ
            PX = CMT(I3) + TPAR * EX
            PY = BMT(I3) + TPAR * EY
            PZ = AMT(I3) + TPAR * EZ
            DX = XI - PX
            DY = YI - PY
            DZ = ZI - PZ
            If DX * EX + DY * EY + DZ * EZ = 0 And ELSQ = 0 Then
                XL = 0
            Else
                XL = (DX * EX + DY * EY + DZ * EZ) / Sqrt(ELSQ)
            End If
            HX = CMT(I2) - PX
            HY = BMT(I2) - PY
            HZ = AMT(I2) - PZ
            HSQ = HX ^ 2 + HY ^ 2 + HZ ^ 2
            If HSQ = 0 And DX * HX + DY * HY + DZ * HZ = 0 Then
                YL = 0
            Else
                YL = (DX * HX + DY * HY + DZ * HZ) / Sqrt(HSQ)
            End If
            NX = EY * HZ - EZ * HY
            NY = EZ * HX - EX * HZ
            NZ = EX * HY - EY * HX
            NSQ = NX ^ 2 + NY ^ 2 + NZ ^ 2
            If NSQ = 0 And DX * NX + DY * NY + DZ * NZ = 0 Then
                ZL = 0
            Else
                ZL = (DX * NX + DY * NY + DZ * NZ) / Sqrt(NSQ)
            End If
            D1SQ = (CMT(I1) - PX) ^ 2 + (BMT(I1) - PY) ^ 2 + (AMT(I1) - PZ) ^ 2
            D2SQ = (CMT(I2) - PX) ^ 2 + (BMT(I2) - PY) ^ 2 + (AMT(I2) - PZ) ^ 2
            D3SQ = (CMT(I3) - PX) ^ 2 + (BMT(I3) - PY) ^ 2 + (AMT(I3) - PZ) ^ 2
            UMT1(1) = -1 * Sign(TPAR) * Sqrt(D3SQ)
            VMT1(1) = 0
            UMT1(2) = 0
            VMT1(2) = Sqrt(D2SQ)
            UMT1(3) = Sign(1 - TPAR) * Sqrt(D1SQ)
            VMT1(3) = 0
            UMT1(4) = UMT1(1)
            VMT1(4) = VMT1(1)
            SOLID = 0
            SLOG = 0
            For N = 1 To 3
                DU = UMT1(N + 1) - UMT1(N)
                DV = VMT1(N + 1) - VMT1(N)
                U1 = XL - UMT1(N)
                U2 = XL - UMT1(N + 1)
                V1 = YL - VMT1(N)
                V2 = YL - VMT1(N + 1)
                R1 = Sqrt(U1 ^ 2 + V1 ^ 2 + ZL ^ 2)
                R2 = Sqrt(U2 ^ 2 + V2 ^ 2 + ZL ^ 2)
                ' The 1e-6 in-plane tolerance here is absolute, so its effect depends on the units
                ' of the coordinates passed in.
                If Not (Abs(ZL) < 0.000001) Then
                    AN1 = DV * (U1 ^ 2 + ZL ^ 2) - DU * U1 * V1
                    BN1 = R1 * ZL * DU
                    AN2 = DV * (U2 ^ 2 + ZL ^ 2) - DU * U2 * V2
                    BN2 = R2 * ZL * DU
                    SOLID = SOLID + Atan2(AN1 * BN2 - AN2 * BN1, BN1 * BN2 + AN1 * AN2)
                End If
                SEG = Sqrt(DU ^ 2 + DV ^ 2)
                If U1 * DV - V1 * DU = 0 And SEG = 0 Then
                    DIST = 0
                Else
                    DIST = (U1 * DV - V1 * DU) / SEG
                End If
                If Not (Abs(DIST) < 0.000001) Then
                    SLOG = SLOG + DIST * Log((R1 + R2 + SEG) / (R1 + R2 - SEG))
                End If
            Next N
            SUMD = SUMD + SOLID
            SUMS = SUMS + SLOG - ZL * SOLID
            ' At most two passes run. The first triangle is skipped when corners 2 and 4 meet, and
            ' the second when corners 1 and 3 meet.
            If D13SQ <= 0.0000000001 Then Exit Do
            If ITRI = 2 Then Exit Do
            ITRI = ITRI + 1
        Loop
        ' SIJ and DIJ are Object parameters, so the caller receives boxed Double values.
        SIJ = SUMS
        DIJ = SUMD
    End Sub
End Class
