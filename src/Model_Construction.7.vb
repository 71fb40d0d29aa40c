' Computes hydrostatic properties of a four-column, two-pontoon semi-submersible from form inputs
' and writes them to output boxes. It also builds a panel mesh for a panel method from offset and
' panel text files. The mesh path runs Read_Ship_Offset, then Read_Ship_Panel, then a coordinate
' pass, then SEMI_READ. These steps share class-level arrays: XQ/YQ/ZQ hold node coordinates, L
' holds each panel's four node ids, and XP/YP/ZP, DS and VNDS receive panel centroids, areas and
' normal terms. Slot 0 of XQ and of XP is reused to carry the node count and the panel count.
' ProcessCoor trims the mesh to nodes with Y >= 0 and Z <= 0 and renumbers them.
Partial Public Class Model_Construction
    Inherits System.Windows.Forms.Form

    'Panel data

    '====================
    'Hydrostatic
    '====================
    'Input

    Public Sub HydroStatic()
        Dim GMT, TmpX, TmpY As Double
        Dim Col_Radius, Col_Hei, Col_Pos, Pont_Radius, Pont_Len, Pont_Pos, Pont_Hei, Vol1, Vol2, Vol3 As Double
        Dim Rxx11, Rxx22, Rxx33 As Double
        ' Text boxes convert implicitly to Double, so a non-numeric entry raises
        ' InvalidCastException before anything is computed.
        Col_Radius = Col_Rad.Text 'Columns Radius
        Col_Hei = Col_hgt.Text
        Pont_Pos = Trans.Text 'Pontoons Position
        Col_Pos = Col_Long.Text
        Pont_Radius = Pont_Rad.Text 'Pontoons Radius
        Pont_Len = Pont_HlfLgt.Text
        Pont_Hei = Pon_hgt.Text

        'Volume
        Vol1 = PI * Col_Radius ^ 2 * Col_Hei 'Volume of Upper Cones 
        ' This is half a cylinder of radius Pont_Radius and height Pont_Hei, one for each pontoon
        ' end.
        Vol2 = PI * Pont_Radius ^ 2 * Pont_Hei / 2 'Volume of Lower Cones
        ' The box is 2*Pont_Radius wide and 2*(Pont_Len-Pont_Radius) long, so the box plus its two
        ' half-cylinder ends spans 2*Pont_Len.
        Vol3 = 2 * Pont_Radius * 2 * (Pont_Len - Pont_Radius) * Pont_Hei 'Volume of Box
        ' Four columns, four half-cylinder ends and two boxes. Example: column radius 1 and height
        ' 2, pontoon radius 1, height 1 and half length 3 give 4*6.283 + 4*1.571 + 2*8 = 47.42.
        VOL = Vol1 * 4 + Vol2 * 2 * 2 + Vol3 * 2

        'BLOCK COEFFICIENT
        CB = VOL / (Pont_Len * 2) / (Col_Hei + Pont_Hei) / (2 * (Pont_Radius + Col_Pos))
        ' Only the four column circles cut the waterplane.
        WAREA = PI * Col_Radius ^ 2 * 4
        CW = WAREA / (Pont_Len * 2) / (2 * (Pont_Radius + Col_Pos))

        ' GML and GMB below read OG, so the centroid is computed first. Columns count at half their
        ' height and the pontoon parts at Col_Hei+Pont_Hei/2.
        OG = (Vol1 * 4 * Col_Hei / 2 + (Vol2 * 2 * 2 + Vol3 * 2) * (Col_Hei + Pont_Hei / 2)) / VOL

        'GML
        TmpX = (PI / 4 * Col_Radius ^ 4 + PI * Col_Radius ^ 2 * Col_Pos ^ 2) * 4 / VOL

        ' The metacentric heights take the same centroid.
        TmpY = OG
        ' TmpX is the second moment of the four column circles, each PI/4*r^4 plus its area times
        ' the offset squared (Col_Pos here, Pont_Pos below), divided by VOL. It is added to OG and
        ' reduced by the full depth Col_Hei+Pont_Hei.
        GMT = TmpY + TmpX - Col_Hei - Pont_Hei
        GML = GMT + OG
        'GMT
        TmpX = (PI / 4 * Col_Radius ^ 4 + PI * Col_Radius ^ 2 * Pont_Pos ^ 2) * 4 / VOL
        ' Repeats the longitudinal pass with Pont_Pos as the column offset. The result ends up in
        ' GMB, and GMB is what EXP_GMT shows.
        GMT = TmpY + TmpX - Col_Hei - Pont_Hei
        GMB = GMT + OG


        'Radii-of-gyration
        Rxx11 = 2 * (1 / 12 * (3 * Col_Radius ^ 2 + Col_Hei ^ 2) + Pont_Pos ^ 2)   'CYLINDER 1
        ' Each term is a squared radius of gyration: the 1/12 solid-cylinder or box formula plus
        ' an offset squared. KXX is the root of their sum, halved.
        Rxx22 = 2 * (1 / 12 * (3 * Pont_Radius ^ 2 + Pont_Hei ^ 2) + Pont_Pos ^ 2) 'CONE 1
        Rxx33 = 1 / 12 * ((Col_Pos + Col_Radius) ^ 2 + Pont_Radius ^ 2) + Pont_Pos ^ 2 'BOX 1
        KXX = (Rxx11 + Rxx22 + Rxx33) ^ 0.5 / 2 ' IXX = (IXX1+IXX2+IXX3)/ 2

        Rxx11 = 2 * (1 / 12 * (3 * Col_Radius ^ 2 + Col_Hei ^ 2) + Col_Pos ^ 2)   'CYLINDER 1
        ' 4*Pont_Radius/(3*PI) is the centroid offset of a half-disc, and (0.25-16/(9*PI^2))*r^2
        ' is its squared radius about that centroid. The end piece therefore sits at
        ' Pont_Len-Pont_Radius plus that offset.
        Rxx22 = (0.25 - 16 / 9 / PI ^ 2) * Pont_Radius ^ 2 + 1 / 12 * Pont_Hei ^ 2 + (4 * Pont_Radius / 3 / PI + Pont_Len - Pont_Radius) ^ 2 'CONE 1
        Rxx33 = 1 / 12 * ((Pont_Len - Pont_Radius) ^ 2 + (2 * Pont_Radius) ^ 2) 'BOX 1
        KYY = (Rxx11 + Rxx22 + Rxx33) ^ 0.5 / 2 ' IXX = (IXX1+IXX2+IXX3)/ 2

        Rxx11 = 2 * (Col_Radius ^ 2 + (Col_Pos ^ 2 + Pont_Pos ^ 2)) 'CYLINDER 1
        Rxx22 = 2 * (1 / 2 * Pont_Radius ^ 2 + ((4 * Pont_Radius / 3 / PI + Pont_Len - Pont_Radius) ^ 2 + Pont_Pos ^ 2)) 'CONE 1
        Rxx33 = 1 / 12 * ((Pont_Radius * 2) ^ 2 + (Pont_Len - Pont_Radius) ^ 2) + Pont_Pos ^ 2 'BOX 1
        KZZ = (Rxx11 + Rxx22 + Rxx33) ^ 0.5 / 2 ' IXX = (IXX1+IXX2+IXX3)/ 2

        ' These ratios use Pont_Len as the length scale, the same scale applied to the displayed
        ' outputs.
        RNON = Pont_Len ^ 3 / VOL
        DNON = Pont_Len ^ 2 / WAREA
        AWLVOL = WAREA * Pont_Len / VOL

        LEN = Pont_Len
        ' The text box is read again and doubled, giving the pontoon diameter.
        BRD = Pont_Rad.Text : BRD = BRD * 2


        EXP_BRD.Text = BRD
        EXP_Len.Text = Pont_Len
        EXP_CB.Text = Format(CB, "###0.00000")
        EXP_CW.Text = Format(CW, "###0.00000")
        ' KXX, KYY, KZZ, OG and the metacentric heights are multiplied by Pont_Len before display,
        ' while volume and area are shown unscaled. The format keeps five decimals.
        EXP_KXX.Text = Format(KXX * Pont_Len, "###0.00000")
        EXP_KYY.Text = Format(KYY * Pont_Len, "###0.00000")
        EXP_KZZ.Text = Format(KZZ * Pont_Len, "###0.00000")
        OG_SEMI.Text = Format(OG * Pont_Len, "###0.00000")
        EXP_GML.Text = Format(GML * Pont_Len, "###0.00000")
        EXP_GMT.Text = Format(GMB * Pont_Len, "###0.00000")
        Exp_Vol.Text = Format(VOL, "###0.00000")
        EXP_WAREA.Text = Format(WAREA, "###0.00000")
    End Sub


#Region "Sub Procedures Used for a Panel Method, For SEMI Type and OC4 "
    ''' <summary>
    ''' For panels 1..NE, each quadrilateral is split into triangles (N1,NN2,NN4) and (N1,N3,NN4).
    ''' Heron's formula is applied to the three FR results of each triangle, and the two results are
    ''' summed into DS. L must already hold node ids into XQ/YQ/ZQ.
    ''' </summary>
    Public Sub SEMI_READ(ByRef NE)
        Dim A, Cx, D, SLOP3, Slope1, BZ4A, x1m, y1m, Z1m, X2m, Y2m, Z2m As Double
        Dim N1, NN2, N3, NN4, NPAH As Integer
        Dim X1, Y1, Z1, X2, Y2, Z2, X3, Y3, Z3 As Double
        Dim SA, SB, SC, SD As Double
        Dim itmp As Object
        For itmp = 1 To NE 'Classification of the number of panels
            N1 = L(itmp, 1) : NN2 = L(itmp, 2)
            N3 = L(itmp, 3) : NN4 = L(itmp, 4)

            A = FR(XQ(NN2), YQ(NN2), ZQ(NN2), XQ(N1), YQ(N1), ZQ(N1))
            Cx = FR(XQ(NN2), YQ(NN2), ZQ(NN2), XQ(NN4), YQ(NN4), ZQ(NN4))
            D = FR(XQ(NN4), YQ(NN4), ZQ(NN4), XQ(N1), YQ(N1), ZQ(N1))
            Slope1 = FR(XQ(N1), YQ(N1), ZQ(N1), XQ(N3), YQ(N3), ZQ(N3))
            SLOP3 = FR(XQ(NN4), YQ(NN4), ZQ(NN4), XQ(N3), YQ(N3), ZQ(N3))
            ' Heron's formula takes the semi-perimeter s, then sqrt(s(s-a)(s-b)(s-c)). For a 3-4-5
            ' triangle, s=6 and the area is sqrt(6*3*2*1)=6.
            SA = 0.5 * (A + Cx + D)
            SB = 0.5 * (D + Slope1 + SLOP3)
            SC = Math.Sqrt(SA * (SA - A) * (SA - Cx) * (SA - D)) 'Tria 1
            SD = Math.Sqrt(SB * (SB - D) * (SB - Slope1) * (SB - SLOP3)) 'Tria 2
            DS(itmp) = SC + SD

            x1m = (XQ(N1) + XQ(NN2) + XQ(NN4)) / 3 : y1m = (YQ(N1) + YQ(NN2) + YQ(NN4)) / 3
            Z1m = (ZQ(N1) + ZQ(NN2) + ZQ(NN4)) / 3
            X2m = (XQ(N1) + XQ(N3) + XQ(NN4)) / 3 : Y2m = (YQ(N1) + YQ(N3) + YQ(NN4)) / 3
            Z2m = (ZQ(N1) + ZQ(N3) + ZQ(NN4)) / 3

            ' The panel centroid is the mean of the two triangle centroids weighted by their
            ' areas. DS must be nonzero for a finite result.
            XP(itmp) = (x1m * SC + X2m * SD) / DS(itmp)
            YP(itmp) = (y1m * SC + Y2m * SD) / DS(itmp)
            ZP(itmp) = (Z1m * SC + Z2m * SD) / DS(itmp)

            X1 = XQ(NN2) - XQ(N1) : X2 = XQ(NN4) - XQ(N1) 'COORDINATES OF TRIANGLE 1
            Y1 = YQ(NN2) - YQ(N1) : Y2 = YQ(NN4) - YQ(N1)
            Z1 = ZQ(NN2) - ZQ(N1) : Z2 = ZQ(NN4) - ZQ(N1)
            ' The cross product of edges N1→NN2 and N1→NN4 gives the panel normal, and its
            ' direction follows the node order.
            x3 = Y1 * Z2 - Z1 * Y2 : Y3 = Z1 * X2 - X1 * Z2
            z3 = X1 * Y2 - Y1 * X2
            BZ4A = Math.Sqrt(x3 ^ 2 + Y3 ^ 2 + z3 ^ 2)

            ' If those edges are parallel or a node repeats, the cross product is zero, so edge
            ' N1→N3 replaces N1→NN4.
            If BZ4A = 0 Then
                X2 = XQ(N3) - XQ(N1) : Y2 = YQ(N3) - YQ(N1)
                Z2 = ZQ(N3) - ZQ(N1)

                x3 = Y1 * Z2 - Z1 * Y2
                Y3 = Z1 * X2 - X1 * Z2
                z3 = X1 * Y2 - Y1 * X2
                BZ4A = Math.Sqrt(x3 ^ 2 + Y3 ^ 2 + z3 ^ 2)
            End If

            ' Stores the unit normal scaled by the panel area.
            VNDS(1, itmp) = x3 / BZ4A * DS(itmp)
            VNDS(2, itmp) = Y3 / BZ4A * DS(itmp)
            VNDS(3, itmp) = z3 / BZ4A * DS(itmp)

            ' Moment terms r × n·dS about the origin, with the centroid as r.
            VNDS(4, itmp) = YP(itmp) * VNDS(3, itmp) - ZP(itmp) * VNDS(2, itmp)
            VNDS(5, itmp) = ZP(itmp) * VNDS(1, itmp) - XP(itmp) * VNDS(3, itmp)
            VNDS(6, itmp) = XP(itmp) * VNDS(2, itmp) - YP(itmp) * VNDS(1, itmp)

            If N3 = NN4 Then NPAH = 1
        Next itmp
    End Sub
    ''' <summary>
    ''' Order matters here. Read_Ship_Offset ReDims XP and so clears it, which means Read_Ship_Panel
    ''' must come after it to leave the panel count in XP(0). SEMI_READ then receives that count as
    ''' NE after ProcessCoor2.
    ''' </summary>
    Private Sub Ship_MESH()
        Read_Ship_Offset() : Read_Ship_Panel() : ProcessCoor2() : SEMI_READ(XP(0))
    End Sub
    ''' <summary>
    ''' Returns the Post-th field, counting from zero, among fields whose first character is a
    ''' letter, digit or punctuation. It returns "" when fewer fields qualify.
    ''' </summary>
    Private Function TextNumber(ByVal General, ByVal Post)
        Dim TextOutput As String = "" : Dim PosN As Integer = 0
        For N As Integer = 0 To General.Length - 1
            If Char.IsLetterOrDigit(General(N)) Or Char.IsPunctuation(General(N)) Then
                If PosN = Post Then TextOutput = General(N) : GoTo S_
                PosN = PosN + 1
            End If
        Next
S_:     Return TextOutput
    End Function

    Private Sub Read_Ship_Offset()
        Dim NP, Io, Ic, Ipoint, M, N As Integer, SN2, Text As String, TString(), Sptext() As String
        Dim s As String = Ship_OffSFile.Text
        Dim objReader As New IO.StreamReader(s)
        ' Records are split at vbCrLf, and any record that fails the tests below is skipped.
        Text = objReader.ReadToEnd : objReader.Close() : TString = Text.Split(vbCrLf) : N = 0 : Sptext = TString(N).Split
        ' Arrays are sized by the file's line count, so no node id may exceed that count.
        NP = TString.Length - 1 : ReDim XP(NP), YP(NP), ZP(NP), XQ(NP), YQ(NP), ZQ(NP), DS(NP), VNDS(6, NP), L(NP, 4)
        Io = 0 : Ic = 0
        For N = 0 To NP
            Sptext = TString(N).Split : SN2 = TextNumber(Sptext, 1)
            ' A record is a node only when its counted field 1 starts with a digit. For such
            ' records, field 1 is the node id and fields 2 to 4 are X, Y and Z.
            If Char.IsDigit(SN2) Then
                Ic = 0
                For M = 0 To Sptext.Length - 1
                    If Char.IsLetterOrDigit(Sptext(M)) Or Char.IsPunctuation(Sptext(M)) Then
                        If Ic = 1 Then Ipoint = Sptext(M)
                        If Ic = 2 Then XQ(Ipoint) = Sptext(M)
                        If Ic = 3 Then YQ(Ipoint) = Sptext(M)
                        If Ic = 4 Then
                            ZQ(Ipoint) = Sptext(M)
                            If Io < Ipoint Then Io = Ipoint
                            Exit For
                        End If
                        Ic = Ic + 1
                    End If
                Next
            End If
        Next
        ' Stores the highest node id read, which later serves as the node count.
        XQ(0) = Io
    End Sub

    Private Sub Read_Ship_Panel()
        Dim NP, IC, Io, M, N, Ipoint As Integer, SN1, Text As String, TString(), Sptext() As String
        Dim S As String = Ship_PanelFile.Text
        Dim objReader As New IO.StreamReader(S)
        Text = objReader.ReadToEnd : objReader.Close() : TString = Text.Split(vbCrLf) : N = 0 : Sptext = TString(N).Split
        ' ReDim without Preserve discards the L sized by Read_Ship_Offset.
        NP = TString.Length - 1 : ReDim L(NP, 4)
        Io = 0 : Ic = 0
        For N = 0 To NP
            Sptext = TString(N).Split : SN1 = TextNumber(Sptext, 1)
            If SN1 = "QPPL" Then
                Ic = 0
                For M = 0 To Sptext.Length - 1
                    If Char.IsLetterOrDigit(Sptext(M)) Or Char.IsPunctuation(Sptext(M)) Then

                        ' Counted field 0 is the panel id and field 1 is the QPPL/TPPL tag. The
                        ' node fields go to L columns 1, 2, 4 and 3, so file order a,b,c,d yields
                        ' SEMI_READ triangles a-b-c and a-d-c, split along diagonal a-c.
                        If Ic = 0 Then Ipoint = Sptext(M)
                        If Ic = 2 Then L(Ipoint, 1) = CInt(Sptext(M))
                        If Ic = 3 Then L(Ipoint, 2) = CInt(Sptext(M))
                        If Ic = 4 Then L(Ipoint, 4) = CInt(Sptext(M))
                        If Ic = 5 Then
                            L(Ipoint, 3) = CInt(Sptext(M))
                            If Io < Ipoint Then Io = Ipoint
                            Exit For
                        End If
                        Ic = Ic + 1
                    End If
                Next
            ElseIf SN1 = "TPPL" Then
                Ic = 0
                For M = 0 To Sptext.Length - 1
                    If Char.IsLetterOrDigit(Sptext(M)) Or Char.IsPunctuation(Sptext(M)) Then
                        If Ic = 0 Then Ipoint = Sptext(M)
                        If Ic = 2 Then L(Ipoint, 1) = CInt(Sptext(M))
                        If Ic = 3 Then L(Ipoint, 2) = CInt(Sptext(M))
                        If Ic = 4 Then
                            ' A TPPL triangle puts its third node in both column 3 and column 4,
                            ' which makes N3 = NN4 in SEMI_READ.
                            L(Ipoint, 3) = CInt(Sptext(M)) : L(Ipoint, 4) = CInt(Sptext(M))
                            If Io < Ipoint Then Io = Ipoint
                            Exit For
                        End If
                        Ic = Ic + 1
                    End If
                Next
            End If
        Next
        ' Stores the highest panel id, which serves as the panel count.
        XP(0) = Io
    End Sub
    Private Sub ProcessCoor()
        'WATERPLANE AREA
        Dim Nod(XP(0), 4) As Integer
        Dim [IS], IA, US, Ic, IPan, M, N1 As Integer, SWL(,) As Integer
        Dim XW(), YW(), ZW(), XL, YL As Double
        Ic = 0 : N1 = XQ(0)  'Upper part (WATERPLANE AREA)
        ReDim XW(100000 + N1), YW(100000 + N1), ZW(100000 + N1)
        ReDim SWL(N1, 2)
        For M = 1 To N1
            ' A node is kept only if Y >= 0 and Z <= 0. Kept nodes are numbered consecutively by
            ' Ic, with the original id in SWL(Ic,1) and the coordinates stored at 100000+Ic.
            US = 1 : If YQ(M) < 0 Then US = -1
            If ZQ(M) > 0 Then US = -1
            If US = 1 Then
                Ic = Ic + 1 : SWL(Ic, 1) = M : SWL(Ic, 2) = 100000 + Ic
                XW(100000 + Ic) = XQ(M) : YW(100000 + Ic) = YQ(M) : ZW(100000 + Ic) = ZQ(M)
            End If
        Next


        SWL(0, 0) = Ic : Ic = 0 : N1 = XP(0)
        For M = 1 To N1
            US = 1
            For IA = 1 To 4
                ' Panels get the same test on all four nodes, so every node of a kept panel is
                ' also kept, and the remapping below always finds it.
                If YQ(L(M, IA)) < 0 Then US = -1
                If ZQ(L(M, IA)) > 0 Then US = -1
            Next
            If US = 1 Then Ic = Ic + 1 : Nod(Ic, 1) = L(M, 1) : Nod(Ic, 2) = L(M, 2) : Nod(Ic, 3) = L(M, 3) : Nod(Ic, 4) = L(M, 4)
        Next

        ' ReDim clears all these arrays, which is why the coordinates were first copied to
        ' XW/YW/ZW.
        ReDim XP(Ic), YP(Ic), ZP(Ic), XQ(SWL(0, 0)), YQ(SWL(0, 0)), ZQ(SWL(0, 0)), DS(Ic), VNDS(6, Ic), L(Ic, 4) 'REDIMENSION COORDINATES AND CONNECTIVITY
        XQ(0) = SWL(0, 0)
        For M = 1 To SWL(0, 0) 'TEST FROM X1 AXIS TEST METHOD
            XQ(M) = XW(SWL(M, 2)) : YQ(M) = YW(SWL(M, 2)) : ZQ(M) = ZW(SWL(M, 2))
        Next


        XL = 0 : YL = 0
        For M = 1 To SWL(0, 0) 'TEST FROM X1 AXIS TEST METHOD
            If XL < XQ(M) Then XL = XQ(M) 'X LENGTH
            ' YL tracks the smallest XQ, starting from 0. LEN is therefore the X extent when the
            ' nodes span X = 0; for example, X from -50 to 60 gives LEN 110.
            If YL > XQ(M) Then YL = XQ(M) 'Y LENGTH 
        Next

        LEN = XL + Math.Abs(YL)

        For M = 1 To SWL(0, 0) 'TEST FROM X1 AXIS TEST METHOD
            ' Coordinates are divided by LEN, and Z changes sign, so the kept Z <= 0 values become
            ' non-negative.
            XQ(M) = XQ(M) / LEN : YQ(M) = YQ(M) / LEN : ZQ(M) = ZQ(M) / LEN * -1

        Next

        XP(0) = Ic

        For IPan = 1 To Ic
            For IA = 1 To 4

                For [IS] = 1 To SWL(0, 0) 'IF THE UNDER WATER PLANE AREA
                    ' A linear search over the kept nodes runs for each panel corner. The new
                    ' number is SWL(IS,2)-100000, and GoTo ends the search once a match is found.
                    If (Nod(IPan, IA) = SWL([IS], 1)) Then
                        L(IPan, IA) = SWL([IS], 2) - 100000 : GoTo Next_BOX
                    End If
                Next
Next_BOX:
            Next
        Next

    End Sub
    ''' <summary>
    ''' Sorts SortArry(1) through SortArry(Lgt) in ascending order and never touches index 0. Pass J
    ''' moves the largest remaining value to position J+1.
    ''' </summary>
    Public Sub BubbleSort(ByVal Lgt, ByRef SortArry)
        Dim J, i As Integer
        For J = Lgt - 1 To 1 Step -1
            For i = 1 To J
                If SortArry(i) > SortArry(i + 1) Then
                    Swap(SortArry(i), SortArry(i + 1))
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Swaps the elements in place through ByRef, with the value passing through a Double, so
    ''' elements must convert to Double.
    ''' </summary>
    Private Sub Swap(ByRef xArg1, ByRef xArg2)
        Dim xTemp As Double
        xTemp = xArg2
        xArg2 = xArg1
        xArg1 = xTemp
    End Sub

#End Region

End Class
