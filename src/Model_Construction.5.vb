' Builds panel meshes of floating bodies and their hydrostatic values, all scaled by the length
' LEN. CYLINDER_MESH reads the cylinder inputs and sets the hydrostatics. It lays node rings over
' a half cylinder side and then its end disc, joins neighbouring rings into four-node panels in L,
' and gives each panel an area DS, a centroid XP/YP/ZP and an area-weighted normal and moment
' VNDS. SEMI_SUB_MESH chains column, Pont_Top, Pont_Side, Pont_Bot and SEMI_READ through two ByRef
' counters, so each builder appends nodes and panels after the previous one. Both subs store the
' node count in XQ(0) and the panel count in XP(0).
Imports System.Math
Partial Public Class Model_Construction
    Inherits System.Windows.Forms.Form

    Sub CYLINDER_MESH()
        Dim IQ, IQ1, IQ2, IQ3, IQ4, QP, NXT As Double
        Dim X1, X2 As Double
        Dim Y1, Y2 As Double
        Dim Z1, Z2 As Double
        Dim C, F, G, O, T, S1, S2, A1, A2 As Double
        Dim XX1, XX2, YY1, YY2, ZZ1, ZZ2 As Double

        Dim IZERO, IF_ As Integer
        Dim KK, KREAL As Double
        Dim D1, D2, D3, VMAG, SQR, SS As Double

        ' Text boxes convert implicitly to numbers, so non-numeric input throws here.
        Dim RAD As Double = CYLIN_RADIUS.Text
        Dim RADIUS As Double = RAD
        Dim LNG As Double = CYLIN_HEIGHT.Text
        Dim XNUM As Integer = CYLIN_XNUM.Text
        Dim ZNUM As Integer = CYLIN_ZNUM.Text
        Dim BOTNUM As Integer = CYLIN_BOTNUM.Text

        ' Magnitude of the node points and basis surface
        ReDim XP(MXP), YP(MXP), ZP(MXP), XQ(MXQ), YQ(MXQ), ZQ(MXQ)
        ReDim DS(MXP), VNDS(6, MXP), L(MXP, 4)
        ' LEN is the diameter, and every node coordinate below is divided by it.
        LEN = 2 * RAD
        BRD = 2 * RADIUS

        VOL = PI * RAD * RAD * LNG
        ' Uses the solid cylinder radius of gyration sqrt((3r²+h²)/12) over LEN; r=1, h=2 gives
        ' sqrt(7/12)=0.764, then 0.382.
        KXX = Sqrt((3 * RADIUS ^ 2 + LNG ^ 2) / 12) / LEN
        KYY = Sqrt((3 * RAD ^ 2 + LNG ^ 2) / 12) / LEN
        KZZ = Sqrt(RAD ^ 2 / 2) / LEN
        OG = OG_SEMI.Text / LEN
        ' r²/(4·LNG) is the waterplane second moment πr⁴/4 divided by VOL, so both metacentric
        ' heights are that plus OG.
        GML = ((RAD ^ 2) / (4 * LNG)) / LEN + OG
        GMB = ((RAD ^ 2) / (4 * LNG)) / LEN + OG

        WAREA = PI * RAD * RADIUS
        AWLVOL = WAREA * LEN / VOL
        CB = VOL / LEN / BRD / LNG
        CW = WAREA / LEN / BRD

        RNON = LEN ^ 3 / VOL
        DNON = LEN ^ 2 / WAREA


        ' Calculated number of surfaces
        KREAL = XNUM * ZNUM

        ' Construction of the node points for the Mean Body Surface
        IF_ = 0
        ' Angles span only 0 to π, so just the half with Y≥0 is meshed; XNUM=10 gives 18° steps
        ' and 11 nodes per ring.
        QP = PI / XNUM
        SQR = LNG / ZNUM

        For K = 1 To ZNUM + 1
            IF_ = IF_ + 1
            For I = 1 To XNUM + 1
                ' Ring K occupies node indices (K-1)(XNUM+1)+1 through K(XNUM+1).
                IQ = (K - 1) * (XNUM + 1) + I
                NXT = QP * (I - 1)
                SS = SQR * (K - 1)
                XQ(IQ) = Cos(NXT) * RAD / LEN
                YQ(IQ) = (Sin(NXT)) * RAD / LEN
                ZQ(IQ) = SS / LEN
            Next
        Next
        ' IZERO is the last side node, (ZNUM+1)(XNUM+1), and end-disc nodes are numbered after it.
        IZERO = IQ

        ' Construction of the node points for the bottom
        QP = PI / XNUM
        SQR = RAD / BOTNUM

        For K = 1 To BOTNUM
            IF_ = IF_ + 1
            For I = 1 To XNUM + 1
                IQ = (K - 1) * (XNUM + 1) + I
                NXT = QP * (I - 1)
                ' Rings shrink by RAD/BOTNUM toward the axis; at K=BOTNUM, SS=0 and all nodes of
                ' that ring meet at the centre, so the last band has zero-length edges.
                SS = RAD - SQR * (K)
                XQ(IQ + IZERO) = (SS * Cos(NXT)) / LEN
                YQ(IQ + IZERO) = (SS * Sin(NXT)) / LEN
                ZQ(IQ + IZERO) = LNG / LEN
            Next
        Next

        ' Store number of node points
        XQ(0) = IQ + IZERO

        ' IF_ counted ZNUM+1 side rings plus BOTNUM disc rings, so ZNUM becomes the number of
        ' panel bands. With XNUM=10, ZNUM=4 and BOTNUM=3 that is 7 bands, 70 panels and 88 nodes.
        ' The last side ring and the first disc ring are consecutive, so one band joins them.
        ZNUM = IF_ - 1

        KREAL = XNUM * ZNUM

        ' Mapping of the node points of the Mean Body Surface
        For K = 1 To ZNUM
            For J = 1 To XNUM
                IQ = (K - 1) * (XNUM) + J
                IQ1 = (K - 1) * (XNUM + 1) + J
                ' IQ2 is the node at the same angle on the next ring.
                IQ2 = IQ1 + XNUM + 1

                L(IQ, 1) = IQ1
                L(IQ, 2) = IQ1 + 1
                L(IQ, 3) = IQ2
                L(IQ, 4) = IQ2 + 1

            Next
        Next

        ' Panel count, read later through XP(0).
        XP(0) = IQ

        ' Calculation of the centroid, surface area and unit normal of the Mean 
        ' Body Surface
        For KK = 1 To KREAL
            IQ1 = L(KK, 1)
            IQ2 = L(KK, 2)
            IQ3 = L(KK, 3)
            IQ4 = L(KK, 4)


            ' The quad is split along the 1–4 diagonal G into triangles (1,2,4) and (1,3,4); C, F,
            ' G and O, T, G feed Heron's formula below.
            C = FR(XQ(IQ2), YQ(IQ2), ZQ(IQ2), XQ(IQ1), YQ(IQ1), ZQ(IQ1))

            F = FR(XQ(IQ2), YQ(IQ2), ZQ(IQ2), XQ(IQ4), YQ(IQ4), ZQ(IQ4))

            G = FR(XQ(IQ4), YQ(IQ4), ZQ(IQ4), XQ(IQ1), YQ(IQ1), ZQ(IQ1))

            O = FR(XQ(IQ1), YQ(IQ1), ZQ(IQ1), XQ(IQ3), YQ(IQ3), ZQ(IQ3))
            T = FR(XQ(IQ4), YQ(IQ4), ZQ(IQ4), XQ(IQ3), YQ(IQ3), ZQ(IQ3))
            S1 = 0.5 * (C + F + G)
            S2 = 0.5 * (G + O + T)

            ' Heron's formula, area = sqrt(s(s-a)(s-b)(s-c)), with the semi-sums S1 and S2.
            A1 = Sqrt(S1 * (S1 - C) * ((S1 - F)) * (S1 - G))
            A2 = Sqrt(S2 * (S2 - G) * (S2 - O) * (S2 - T))


            DS(KK) = (A1 + A2)
            XX1 = (XQ(IQ1) + XQ(IQ2) + XQ(IQ4)) / 3
            YY1 = (YQ(IQ1) + YQ(IQ2) + YQ(IQ4)) / 3
            ZZ1 = (ZQ(IQ1) + ZQ(IQ2) + ZQ(IQ4)) / 3
            XX2 = (XQ(IQ1) + XQ(IQ3) + XQ(IQ4)) / 3
            YY2 = (YQ(IQ1) + YQ(IQ3) + YQ(IQ4)) / 3
            ZZ2 = (ZQ(IQ1) + ZQ(IQ3) + ZQ(IQ4)) / 3

            ' The panel centroid is the area-weighted mean of the two triangle centroids.
            XP(KK) = (XX1 * A1 + XX2 * A2) / DS(KK)
            YP(KK) = (YY1 * A1 + YY2 * A2) / DS(KK)
            ZP(KK) = (ZZ1 * A1 + ZZ2 * A2) / DS(KK)

            X1 = (XQ(IQ2) - XQ(IQ1))
            Y1 = (YQ(IQ2) - YQ(IQ1))
            Z1 = (ZQ(IQ2) - ZQ(IQ1))

            X2 = (XQ(IQ4) - XQ(IQ1))
            Y2 = (YQ(IQ4) - YQ(IQ1))
            Z2 = (ZQ(IQ4) - ZQ(IQ1))

            ' Takes the cross product of edges 1→2 and 1→4; this edge order fixes which way the
            ' normal points.
            D1 = Y1 * Z2 - Z1 * Y2
            D2 = Z1 * X2 - X1 * Z2
            D3 = X1 * Y2 - Y1 * X2
            VMAG = Sqrt(D1 ^ 2 + D2 ^ 2 + D3 ^ 2)

            ' VMAG is zero only when all of D1, D2 and D3 are zero, so these tests keep degenerate
            ' axis panels from dividing 0 by 0.
            If (D1 = 0 And VMAG = 0) Then
                VNDS(1, KK) = 0
            Else
                VNDS(1, KK) = D1 / VMAG * DS(KK)
            End If
            If (D2 = 0 And VMAG = 0) Then
                VNDS(2, KK) = 0
            Else
                VNDS(2, KK) = D2 / VMAG * DS(KK)
            End If
            If (D3 = 0 And VMAG = 0) Then
                VNDS(3, KK) = 0
            Else
                VNDS(3, KK) = D3 / VMAG * DS(KK)
            End If

            ' Components 4–6 are r × n·dS about the origin.
            VNDS(4, KK) = YP(KK) * VNDS(3, KK) - ZP(KK) * VNDS(2, KK)
            VNDS(5, KK) = ZP(KK) * VNDS(1, KK) - XP(KK) * VNDS(3, KK)
            VNDS(6, KK) = XP(KK) * VNDS(2, KK) - YP(KK) * VNDS(1, KK)
        Next
        ' displaying information

        EXP_BRD.Text = BRD
        EXP_Len.Text = LEN

        EXP_CB.Text = Format(CB, "###0.00000")
        EXP_CW.Text = Format(CW, "###0.00000")
        ' Scaled values are multiplied back by LEN for display.
        EXP_KXX.Text = Format(KXX * LEN, "###0.00000")
        EXP_KYY.Text = Format(KYY * LEN, "###0.00000")
        EXP_KZZ.Text = Format(KZZ * LEN, "###0.00000")
        ' Writes the value back into the OG input box in the same format.
        OG_SEMI.Text = Format(OG * LEN, "###0.00000")
        EXP_GML.Text = Format(GML * LEN, "###0.00000")
        EXP_GMT.Text = Format(GMB * LEN, "###0.00000")
        Exp_Vol.Text = Format(VOL, "###0.00000")
        EXP_WAREA.Text = Format(WAREA, "###0.00000")


    End Sub
    Private Sub SEMI_SUB_MESH()
        Dim Yoff, Ytop_ As Integer

        ' Resets every mesh array; Yoff and Ytop_ start at zero and leave as the total node and
        ' panel counts.
        ReDim XP(MXP), YP(MXP), ZP(MXP), XQ(MXQ), YQ(MXQ), ZQ(MXQ)
        ReDim DS(MXP), VNDS(6, MXP), L(MXP, 4)
        Yoff = 0
        Ytop_ = 0

        column(Yoff, Ytop_)
        Pont_Top(Yoff, Ytop_)
        Pont_Side(Yoff, Ytop_)
        Pont_Bot(Yoff, Ytop_)
        SEMI_READ(Ytop_)
        XQ(0) = Yoff
        XP(0) = Ytop_

        If (EXP_DATA.Checked = True) Then
            ' When checked, the hydrostatics come from the text boxes instead of HydroStatic, with
            ' lever arms divided by LEN to match CYLINDER_MESH.
            LEN = EXP_Len.Text
            BRD = EXP_BRD.Text
            CB = EXP_CB.Text
            CW = EXP_CW.Text
            KXX = EXP_KXX.Text / LEN
            KYY = EXP_KYY.Text / LEN
            KZZ = EXP_KZZ.Text / LEN
            OG = OG_SEMI.Text / LEN
            GML = EXP_GML.Text / LEN
            GMB = EXP_GMT.Text / LEN
            VOL = Exp_Vol.Text
            WAREA = EXP_WAREA.Text

            RNON = LEN ^ 3 / VOL
            DNON = LEN ^ 2 / WAREA
            AWLVOL = WAREA * LEN / VOL
        Else
            Call HydroStatic()
        End If

    End Sub
    ''' <summary>
    ''' Adds two half-cylinder columns, centred at x=+Long and x=-Long, each with 66 nodes and 50
    ''' panels. Off and Pan come in as the current node and panel counts and leave raised by 132 and
    ''' 100.
    ''' </summary>
    Private Sub column(ByRef Off, ByRef Pan)

        Dim i, j As Integer
        Dim Rad, High1, TransVal, [Long] As Double
        Dim J1, J2, J3, J4 As Integer
        Dim Ymacro, Yper1, Ypan1 As Integer


        Rad = Col_Rad.Text
        High1 = Col_hgt.Text
        TransVal = Trans.Text
        [Long] = Col_Long.Text

        Dim YoffSET As Integer = Off
        Dim Ykpan As Integer = Pan

        Ymacro = 5

        For j = 1 To Ymacro + 1
            For i = 1 To 10 + 1

                ' With Off=0, node indices run from 1 at j=1, i=1 to 66 at j=6, i=11.
                Yper1 = i + ((10 + 1) * (j - 1)) + YoffSET
                XQ(Yper1) = [Long] + Rad * Cos(PI / 10 * (i - 1))
                YQ(Yper1) = Rad * Sin(PI / 10 * (i - 1))
                ' Rings sit at heights 0 to High1 in five equal steps, with no division by LEN.
                ZQ(Yper1) = High1 / Ymacro * (j - 1)

            Next
        Next

        For j = 1 To Ymacro

            For i = 1 To 10

                Ypan1 = i + (10 * (j - 1)) + Ykpan

                J1 = i + ((10 + 1) * (j - 1)) + YoffSET
                J2 = J1 + 1
                J3 = i + ((10 + 1) * j) + YoffSET
                J4 = J3 + 1
                L(Ypan1, 1) = J1
                L(Ypan1, 2) = J2
                L(Ypan1, 3) = J3
                L(Ypan1, 4) = J4

            Next
        Next
        ' After the loops, Yper1 and Ypan1 hold the last node and panel written, which become the
        ' base offsets for the second column.
        YoffSET = Yper1
        Ykpan = Ypan1

        For j = 1 To Ymacro + 1
            For i = 1 To 10 + 1

                Yper1 = i + ((10 + 1) * (j - 1)) + YoffSET
                ' This column is the same as the first, mirrored to x=-Long.
                XQ(Yper1) = -[Long] + Rad * Cos(PI / 10 * (i - 1))
                YQ(Yper1) = Rad * Sin(PI / 10 * (i - 1))
                ZQ(Yper1) = High1 / Ymacro * (j - 1)

            Next
        Next

        For j = 1 To Ymacro

            For i = 1 To 10

                Ypan1 = i + (10 * (j - 1)) + Ykpan

                J1 = i + ((10 + 1) * (j - 1)) + YoffSET
                J2 = J1 + 1
                J3 = i + ((10 + 1) * j) + YoffSET
                J4 = J3 + 1
                L(Ypan1, 1) = J1
                L(Ypan1, 2) = J2
                L(Ypan1, 3) = J3
                L(Ypan1, 4) = J4

            Next
        Next
        YoffSET = Yper1
        Ykpan = Ypan1
        ' Passes the advanced counts back to the caller for the next builder.
        Off = YoffSET
        Pan = Ykpan
    End Sub
End Class
