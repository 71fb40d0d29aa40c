' Builds a quadrilateral panel mesh over an ellipsoid from the form's semi-axis and division
' inputs, shows its shape coefficients, and draws the mesh as a rotated wireframe. ELLIP_MESH
' fills the shared node arrays XQ, YQ and ZQ, the corner table L and the per-panel arrays XP, YP,
' ZP, DS and VNDS. It stores the node count in XQ(0) and the panel count in XP(0). Hull_Pt reads
' those counts and arrays, so ELLIP_MESH must run first.
Imports System.Math
Partial Public Class Model_Construction
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Draws each panel as its four edges 1-2, 2-4, 1-3 and 3-4. Each node is projected by rotating
    ''' it and using its rotated X and Z as screen x and y, centred on b. A two-point DrawPolygon on
    ''' g draws a single line.
    ''' </summary>
    Private Sub Hull_Pt(ByVal t, ByVal g, ByVal b, Optional ByVal XRotate = 0, Optional ByVal YRotate = 0, Optional ByVal ZRotate = 0, Optional ByVal XYZskala = 1.0#, Optional ByVal GridZoom = 1.0#)
        ' The caller's angles are offsets in degrees from a default view of 45, 25 and 15 degrees;
        ' with XRotate = 0 the angle is 45 * PI / 180, about 0.785 rad.
        XRotate = (45 + XRotate) * PI / 180
        YRotate = (25 + YRotate) * PI / 180
        ZRotate = (15 + ZRotate) * PI / 180

        ' Sized from XQ(0), the node count left by ELLIP_MESH; only the planes with index 0 are
        ' filled.
        Dim XX(1, 1, XQ(0)), YY(1, 1, XQ(0)), ZZ(1, 1, XQ(0)) As Single

        For n = 0 To 0
            For NIDT = 1 To XQ(0)
                XX(n, 0, NIDT) = GridZoom * XYZskala * XQ(NIDT)
                ' Y is negated before rotation, mirroring the model across its XZ plane.
                YY(n, 0, NIDT) = GridZoom * XYZskala * -YQ(NIDT)
                ZZ(n, 0, NIDT) = GridZoom * XYZskala * ZQ(NIDT)
                obj = New MathPic
                obj.MatrixBuild(XRotate, YRotate, ZRotate)
                ' RotatePoint reads the shared matrix RM, and its result is shifted so that the
                ' model origin lands at the centre of b.
                RotPoint = RotatePoint(XX(n, 0, NIDT), YY(n, 0, NIDT), ZZ(n, 0, NIDT))
                XX(n, 0, NIDT) = RotPoint.X + (b.Width) / 2
                YY(n, 0, NIDT) = RotPoint.Y + (b.Height) / 2
                ' Z is centred with b.Height because it becomes the screen y coordinate below.
                ZZ(n, 0, NIDT) = RotPoint.Z + (b.Height) / 2
            Next NIDT
            For i = 0 To 0
                For NIDT = 1 To XP(0)
                    Dim Brush5 As New SolidBrush(Color.Blue)
                    Dim DDS As New Pen(Brush5)
                    Dim P0, P1 As PointF
                    P0 = New PointF(XX(n, i, L(NIDT, 1)), ZZ(n, i, L(NIDT, 1)))
                    P1 = New PointF(XX(n, i, L(NIDT, 2)), ZZ(n, i, L(NIDT, 2)))
                    g.DrawPolygon(DDS, New PointF() {P0, P1})
                    P0 = New PointF(XX(n, i, L(NIDT, 2)), ZZ(n, i, L(NIDT, 2)))
                    P1 = New PointF(XX(n, i, L(NIDT, 4)), ZZ(n, i, L(NIDT, 4)))
                    g.DrawPolygon(DDS, New PointF() {P0, P1})
                    P0 = New PointF(XX(n, i, L(NIDT, 1)), ZZ(n, i, L(NIDT, 1)))
                    P1 = New PointF(XX(n, i, L(NIDT, 3)), ZZ(n, i, L(NIDT, 3)))
                    g.DrawPolygon(DDS, New PointF() {P0, P1})
                    P0 = New PointF(XX(n, i, L(NIDT, 3)), ZZ(n, i, L(NIDT, 3)))
                    P1 = New PointF(XX(n, i, L(NIDT, 4)), ZZ(n, i, L(NIDT, 4)))
                    g.DrawPolygon(DDS, New PointF() {P0, P1})
                    DDS.Dispose()
                    Brush5.Dispose()
                Next NIDT
            Next i
        Next n

    End Sub
    ''' <summary>
    ''' Applies RM as a 3 x 4 affine transform: the first three columns of each row mix X, Y and Z,
    ''' and the fourth column adds a translation.
    ''' </summary>
    Private Function RotatePoint(ByVal X As Double, ByVal Y As Double, ByVal Z As Double) As TDPoint
        RotatePoint.X = X * RM(0, 0) + Y * RM(0, 1) + Z * RM(0, 2) + RM(0, 3)
        RotatePoint.Y = X * RM(1, 0) + Y * RM(1, 1) + Z * RM(1, 2) + RM(1, 3)
        RotatePoint.Z = X * RM(2, 0) + Y * RM(2, 1) + Z * RM(2, 2) + RM(2, 3)
    End Function
    ''' <summary>
    ''' Euclidean distance between (X, Y, Z) and (A, B, C); for (0, 0, 0) and (3, 4, 0) it returns
    ''' 5.
    ''' </summary>
    Private Function FR(ByVal X, ByVal Y, ByVal Z, ByVal A, ByVal B, ByVal C)
        Dim Dist As Double
        Dist = Sqrt((X - A) ^ 2 + (Y - B) ^ 2 + (Z - C) ^ 2)
        Return Dist
    End Function
    ''' <summary>
    ''' The text boxes must hold numeric text. MXQ must be at least (LW + 1) * (L3 + 1) and MXP at
    ''' least LW * L3, or the array writes go out of range.
    ''' </summary>
    Private Sub ELLIP_MESH()
        Dim AREA, XCG, YCG, ZCG, NSUP, NINF, KSUP, KINF, PR21, PR22, RJ(), X1, X2, X3, Y1, Y2, Y3, Z1, Z2, Z3, P2X, P2Y, P2Z, PRX, PRY, PRZ, X4, X5, X6, Y4, Y5, Y6, Z4, Z5, Z6,
        P1, P2, P3, P4, P5, P6, SD1, SD2, SD3, DETA, DETB, DETC, X7, Y7, Z7, R1(), R2(), R3() As Double

        Dim ELX, ELY, ELZ, DALPHA, DELTA, LN, ALPHA, D, DD, INDEX As Double
        Dim LW, L3 As Integer
        ELX = (ELLIP_XLENGTH.Text)
        ELY = (ELLIP_YLENGTH.Text)
        ELZ = (ELLIP_ZLENGTH.Text)
        LW = ELLIP_XNUM.Text
        L3 = ELLIP_ZNUM.Text

        ReDim XP(MXP), YP(MXP), ZP(MXP), XQ(MXQ), YQ(MXQ), ZQ(MXQ), DS(MXP), VNDS(6, MXP), L(MXP, 4)
        LEN = 2 * ELX
        BRD = 2 * ELY
        VOL = PI2 * ELX * ELY * ELZ / 3
        ' Radius of gyration of a solid ellipsoid, sqrt((b^2 + c^2) / 5), divided by LEN; the
        ' display step multiplies LEN back in.
        KXX = Sqrt((ELY * ELY + ELZ * ELZ) / 5) / LEN 'added on 3-3
        KYY = Sqrt((ELX * ELX + ELZ * ELZ) / 5) / LEN
        KZZ = Sqrt((ELX * ELX + ELY * ELY) / 5) / LEN
        OG = 0 / LEN
        GML = (ELX * ELX - ELZ * ELZ) * 3 / 8 / ELZ / LEN + OG
        GMB = (ELY * ELY - ELZ * ELZ) * 3 / 8 / ELZ / LEN + OG
        WAREA = PI * ELX * ELY
        AWLVOL = WAREA * LEN / VOL
        CB = VOL / LEN / BRD / ELZ
        ' For an ellipse with axes 2 * ELX and 2 * ELY, this ratio is always PI / 4, about
        ' 0.78540.
        CW = WAREA / LEN / BRD
        RNON = LEN ^ 3 / VOL
        DNON = LEN ^ 2 / WAREA

        NSUP = LW * L3
        ' ALPHA splits the angle from 0 to PI into LW steps, so the first and last node of each
        ' row lie at X = +0.5 and -0.5, where Y and Z vanish.
        ALPHA = PI / LW
        DELTA = PI05 / L3

        For J = 1 To L3 + 1
            For k = 1 To LW + 1
                ' Nodes are numbered row by row, LW + 1 per row; with LW = 4 and L3 = 2 there are
                ' 15 nodes, and node (J = 2, k = 1) is 6.
                INDEX = (J - 1) * (LW + 1) + k
                LN = ALPHA * (k - 1)
                D = DELTA * (J - 1)
                XQ(INDEX) = Cos(LN) * ELX / LEN
                YQ(INDEX) = Sin(LN) * Cos(D) * ELY / LEN
                ZQ(INDEX) = Sin(LN) * Sin(D) * ELZ / LEN
            Next k
        Next J

        XQ(0) = INDEX

        For J = 1 To L3
            For k = 1 To LW
                ' Panel (J, k) takes nodes k and k + 1 of row J and the same two of row J + 1;
                ' with LW = 4, panel 1 has corners 1, 2, 6 and 7.
                INDEX = (J - 1) * LW + k
                KSUP = (J - 1) * (LW + 1) + k
                KINF = KSUP + LW + 1
                L(INDEX, 1) = KSUP
                L(INDEX, 2) = KSUP + 1
                L(INDEX, 3) = KINF
                L(INDEX, 4) = KINF + 1
            Next k
        Next J

        XP(0) = INDEX

        For INDEX = 1 To NSUP
            ' Here KSUP and KINF are corners 1 and 2, PR21 is corner 3 and PR22 is corner 4. The
            ' panel is split along diagonal 1-4 into triangles 1-2-4 and 1-3-4.
            KSUP = L(INDEX, 1)
            KINF = L(INDEX, 2)
            PR21 = L(INDEX, 3)
            PR22 = L(INDEX, 4)

            P1 = FR(XQ(KINF), YQ(KINF), ZQ(KINF), XQ(KSUP), YQ(KSUP), ZQ(KSUP))
            P2 = FR(XQ(KINF), YQ(KINF), ZQ(KINF), XQ(PR22), YQ(PR22), ZQ(PR22))
            P3 = FR(XQ(PR22), YQ(PR22), ZQ(PR22), XQ(KSUP), YQ(KSUP), ZQ(KSUP))
            P4 = FR(XQ(KSUP), YQ(KSUP), ZQ(KSUP), XQ(PR21), YQ(PR21), ZQ(PR21))
            P5 = FR(XQ(PR22), YQ(PR22), ZQ(PR22), XQ(PR21), YQ(PR21), ZQ(PR21))
            ' Half-perimeters for Heron's formula; P3 is the diagonal that both triangles share.
            P6 = 0.5 * (P1 + P2 + P3)
            SD1 = 0.5 * (P3 + P4 + P5)
            SD2 = Sqrt(P6 * (P6 - P1) * (P6 - P2) * (P6 - P3)) 'heron's formula to calc triangular area
            SD3 = Sqrt(SD1 * (SD1 - P3) * (SD1 - P4) * (SD1 - P5))
            DS(INDEX) = SD2 + SD3 'DS(Element ID)...Surface Area of every single element
            X1 = (XQ(KSUP) + XQ(KINF) + XQ(PR22)) / 3
            Y1 = (YQ(KSUP) + YQ(KINF) + YQ(PR22)) / 3
            Z1 = (ZQ(KSUP) + ZQ(KINF) + ZQ(PR22)) / 3
            X2 = (XQ(KSUP) + XQ(PR21) + XQ(PR22)) / 3
            Y2 = (YQ(KSUP) + YQ(PR21) + YQ(PR22)) / 3
            Z2 = (ZQ(KSUP) + ZQ(PR21) + ZQ(PR22)) / 3
            ' The panel centroid is the mean of the two triangle centroids, weighted by the
            ' triangles' areas.
            XP(INDEX) = (X1 * SD2 + X2 * SD3) / DS(INDEX)
            YP(INDEX) = (Y1 * SD2 + Y2 * SD3) / DS(INDEX)
            ZP(INDEX) = (Z1 * SD2 + Z2 * SD3) / DS(INDEX)
            PRX = XQ(KINF) - XQ(KSUP)
            PRY = YQ(KINF) - YQ(KSUP)
            PRZ = ZQ(KINF) - ZQ(KSUP)
            P2X = XQ(PR22) - XQ(KSUP)
            P2Y = YQ(PR22) - YQ(KSUP)
            P2Z = ZQ(PR22) - ZQ(KSUP)
            ' Cross product of edge 1-2 with diagonal 1-4. In panel 1 all three components come
            ' out positive, pointing away from the centre.
            DETA = PRY * P2Z - PRZ * P2Y
            DETB = PRZ * P2X - PRX * P2Z
            DETC = PRX * P2Y - PRY * P2X
            'Direction Cosines
            LN = Sqrt(DETA ^ 2 + DETB ^ 2 + DETC ^ 2)
            ' Where sin(LN) is zero, all rows meet in one node, so in the last panel of a row
            ' corners 2 and 4 coincide and the first cross product is zero; corner 3 then supplies
            ' the normal. Sin(PI) is about 1.2E-16, not 0, so that product is rounding noise (about
            ' 1E-18 against 3E-3 for a whole triangle) and is taken as zero below 1E-9 of the area.
            If LN < 0.000000001 * DS(INDEX) Then
                P2X = XQ(PR21) - XQ(KSUP)
                P2Y = YQ(PR21) - YQ(KSUP)
                P2Z = ZQ(PR21) - ZQ(KSUP)
                DETA = PRY * P2Z - PRZ * P2Y
                DETB = PRZ * P2X - PRX * P2Z
                DETC = PRX * P2Y - PRY * P2X
                LN = Sqrt(DETA ^ 2 + DETB ^ 2 + DETC ^ 2)
            End If
            ' The unit normal is scaled by the panel area.
            VNDS(1, INDEX) = DETA / LN * DS(INDEX)
            VNDS(2, INDEX) = DETB / LN * DS(INDEX)
            VNDS(3, INDEX) = DETC / LN * DS(INDEX)
            ' The centroid position crossed with the area-weighted normal gives moment components
            ' 4 to 6.
            VNDS(4, INDEX) = YP(INDEX) * VNDS(3, INDEX) - ZP(INDEX) * VNDS(2, INDEX)
            VNDS(5, INDEX) = ZP(INDEX) * VNDS(1, INDEX) - XP(INDEX) * VNDS(3, INDEX)
            VNDS(6, INDEX) = XP(INDEX) * VNDS(2, INDEX) - YP(INDEX) * VNDS(1, INDEX)
        Next INDEX

        EXP_CB.Text = Format(CB, "###0.00000")
        EXP_CW.Text = Format(CW, "###0.00000")
        ' Values stored divided by LEN are multiplied back by LEN for display; OG is zero, so
        ' OG_SEMI shows zero.
        EXP_KXX.Text = Format(KXX * LEN, "###0.00000")
        EXP_KYY.Text = Format(KYY * LEN, "###0.00000")
        EXP_KZZ.Text = Format(KZZ * LEN, "###0.00000")
        OG_SEMI.Text = Format(OG * LEN, "###0.00000") '" displacement of centre of gravity with respect to semispan"
        EXP_GML.Text = Format(GML * LEN, "###0.00000")
        EXP_GMT.Text = Format(GMB * LEN, "###0.00000")
        EXP_Len.Text = LEN
        EXP_BRD.Text = BRD
        Exp_Vol.Text = Format(VOL, "###0.00000")
        EXP_WAREA.Text = Format(WAREA, "###0.00000")


    End Sub

End Class
