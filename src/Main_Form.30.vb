' Relates the wave field spread around one model to the panels of every other model, and prepares
' the per-model arrays and normalising factors that this needs. RadWave re-sizes the shared arrays
' and runs the steps for the model in ImCtr.Bnum; Rad_UnitEnergyPitRoll then integrates arc
' lengths along the parabolic streamline segments with Rad_ChrestLgt. Rad_InteractionWave places
' each other model's panels in the source model's frame. It finds the streamline segment covering
' each panel and stores directions, distances and six square-root energy terms per panel.
' StreamLgtIni and the Ener factors are single values in RadPot, not per model, so they hold
' whatever the last Rad_UnitEnergyPitRoll call computed. Model_PanNumber reads a panel count from
' a model's mesh file.
Imports System.IO
Imports System.Math
Imports System.Numerics

Partial Public Class Main_Form
    Inherits Form

    ''' <summary>
    ''' MNum is the radiating model; results for each receiving model TransSel are written at index
    ''' (TransSel, MNum, panel) of the shared arrays.
    ''' </summary>
    Sub Rad_InteractionWave(ByVal MNum)
        Dim SegNum, Pot_RecSeg As Integer
        For TransSel = 1 To SetChk.Status(1)
            If TransSel <> MNum Then
                Dim PanNum As Integer = PanX(TransSel, 0)
                ' Panel arrays are indexed from 1 to PanNum; element 0 is never used.
                Dim PanExtendX(PanNum), PanExtendY(PanNum), PanDir(PanNum), PtLgt(PanNum), IntLgtExd(PanNum), ExpandedLgt(PanNum) As Double
                ' This is the heading difference in radians. With the surge and sway differences
                ' it moves TransSel's panels into MNum's body frame.
                Dim DrAng As Double = (PHeadAng(TransSel) - PHeadAng(MNum)) / 180 * PI
                Dim TransSurge As Double = PSurge(TransSel) - PSurge(MNum)
                Dim TransSway As Double = PSway(TransSel) - PSway(MNum)
                For PanDo = 1 To PanNum
                    ' Each panel is rotated through polar form. For example, a panel at (1, 0)
                    ' with DrAng = 90° lands at (0, 1) before TransSurge and TransSway are added.
                    Dim OffsetTang As Double = Atan2(PanY(TransSel, PanDo), PanX(TransSel, PanDo))
                    Dim OffsetDist As Double = (PanY(TransSel, PanDo) ^ 2 + PanX(TransSel, PanDo) ^ 2) ^ 0.5
                    PanExtendX(PanDo) = OffsetDist * Cos(OffsetTang + DrAng) + TransSurge
                    PanExtendY(PanDo) = OffsetDist * Sin(OffsetTang + DrAng) + TransSway
                Next
                For PanLgt = 1 To PanNum
                    ' The quadrant number selects which of the four streamline sets of MNum to
                    ' search. If it falls outside 1–4, no branch runs and SegNum keeps the
                    ' previous panel's value, starting at 0.
                    Pot_RecSeg = QutNum(PanExtendX(PanLgt), PanExtendY(PanLgt))
                    If Pot_RecSeg = 1 Then
                        SegNum = Rad_SegNum_Qu1(MNum, Pot_RecSeg, PanExtendX(PanLgt), PanExtendY(PanLgt))
                    ElseIf Pot_RecSeg = 2 Then
                        SegNum = Rad_SegNum_Qu2(MNum, Pot_RecSeg, PanExtendX(PanLgt), PanExtendY(PanLgt))
                    ElseIf Pot_RecSeg = 3 Then
                        SegNum = Rad_SegNum_Qu3(MNum, Pot_RecSeg, PanExtendX(PanLgt), PanExtendY(PanLgt))
                    ElseIf Pot_RecSeg = 4 Then
                        SegNum = Rad_SegNum_Qu4(MNum, Pot_RecSeg, PanExtendX(PanLgt), PanExtendY(PanLgt))
                    End If
                    ' A SegNum of 0 means no segment covers the point. The nearer endpoint of the
                    ' quadrant's streamline (point 1 or point 10) is then used as the origin
                    ' instead.
                    If SegNum = 0 Then
                        Dim DisA1 As Double = ((PanExtendX(PanLgt) - RadPot.StreamCoorX(MNum, Pot_RecSeg, 1)) ^ 2 + (PanExtendY(PanLgt) - RadPot.StreamCoorY(MNum, Pot_RecSeg, 1)) ^ 2) ^ 0.5
                        Dim DisA10 As Double = ((PanExtendX(PanLgt) - RadPot.StreamCoorX(MNum, Pot_RecSeg, 10)) ^ 2 + (PanExtendY(PanLgt) - RadPot.StreamCoorY(MNum, Pot_RecSeg, 10)) ^ 2) ^ 0.5
                        If DisA1 < DisA10 Then
                            PanDir(PanLgt) = Atan2(PanExtendY(PanLgt) - RadPot.StreamCoorY(MNum, Pot_RecSeg, 1), PanExtendX(PanLgt) - RadPot.StreamCoorX(MNum, Pot_RecSeg, 1))
                            ' PanDir points exactly from the endpoint to the panel, so this
                            ' projection equals the straight distance. For dx = 3 and dy = 4 it
                            ' gives 5.
                            PtLgt(PanLgt) = (PanExtendX(PanLgt) - RadPot.StreamCoorX(MNum, Pot_RecSeg, 1)) * Cos(PanDir(PanLgt)) + (PanExtendY(PanLgt) - RadPot.StreamCoorY(MNum, Pot_RecSeg, 1)) * Sin(PanDir(PanLgt))
                            ' This projects TransSel's own origin, relative to the same endpoint,
                            ' onto the panel direction, giving a centre-based length to set beside
                            ' the panel's.
                            IntLgtExd(PanLgt) = (TransSurge - RadPot.StreamCoorX(MNum, Pot_RecSeg, 1)) * Cos(PanDir(PanLgt)) + (TransSway - RadPot.StreamCoorY(MNum, Pot_RecSeg, 1)) * Sin(PanDir(PanLgt))
                        Else
                            PanDir(PanLgt) = Atan2(PanExtendY(PanLgt) - RadPot.StreamCoorY(MNum, Pot_RecSeg, 10), PanExtendX(PanLgt) - RadPot.StreamCoorX(MNum, Pot_RecSeg, 10))
                            PtLgt(PanLgt) = (PanExtendX(PanLgt) - RadPot.StreamCoorX(MNum, Pot_RecSeg, 10)) * Cos(PanDir(PanLgt)) + (PanExtendY(PanLgt) - RadPot.StreamCoorY(MNum, Pot_RecSeg, 10)) * Sin(PanDir(PanLgt))
                            IntLgtExd(PanLgt) = (TransSurge - RadPot.StreamCoorX(MNum, Pot_RecSeg, 10)) * Cos(PanDir(PanLgt)) + (TransSway - RadPot.StreamCoorY(MNum, Pot_RecSeg, 10)) * Sin(PanDir(PanLgt))
                        End If
                    Else
                        Dim StreamA, StreamB, StreamC As Double
                        StreamA = RadPot.StreamA(MNum, Pot_RecSeg, SegNum)
                        StreamB = RadPot.StreamB(MNum, Pot_RecSeg, SegNum)
                        StreamC = RadPot.StreamC(MNum, Pot_RecSeg, SegNum)
                        Dim XMin, XMax As Double
                        ' XMin and XMax bracket the segment's x range whichever way its endpoints
                        ' are ordered, so the search in Rad_Bisect_Hull gets an ordered interval.
                        If RadPot.StreamCoorX(MNum, Pot_RecSeg, SegNum) <= RadPot.StreamCoorX(MNum, Pot_RecSeg, SegNum + 1) Then
                            XMin = RadPot.StreamCoorX(MNum, Pot_RecSeg, SegNum)
                            XMax = RadPot.StreamCoorX(MNum, Pot_RecSeg, SegNum + 1)
                        Else
                            XMin = RadPot.StreamCoorX(MNum, Pot_RecSeg, SegNum + 1)
                            XMax = RadPot.StreamCoorX(MNum, Pot_RecSeg, SegNum)
                        End If
                        Dim ExpandedLgt1 As Double = 0
                        ' PtLgt, PanDir and ExpandedLgt1 are passed in and read again afterwards.
                        ' ExpandedLgt1 starts at zero.
                        Rad_Bisect_Hull(XMin, XMax, StreamA, StreamB, StreamC, PanExtendX(PanLgt), PanExtendY(PanLgt), Pot_RecSeg, PtLgt(PanLgt), PanDir(PanLgt), ExpandedLgt1)
                        ' Major is the y value of the segment's parabola y = A·x² + B·x + C at x =
                        ' ExpandedLgt1, which makes (ExpandedLgt1, Major) a point on the
                        ' streamline.
                        Dim Major As Double = StreamA * ExpandedLgt1 ^ 2 + StreamB * ExpandedLgt1 + StreamC
                        ' This is the same centre projection as the endpoint case, measured from
                        ' that curve point.
                        IntLgtExd(PanLgt) = (TransSurge - ExpandedLgt1) * Cos(PanDir(PanLgt)) + (TransSway - Major) * Sin(PanDir(PanLgt))
                    End If
                    ExpandedLgt(PanLgt) = Rad_ExpandedStreamLgt(MNum, PtLgt(PanLgt))
                Next
                For PanLgt = 1 To PanNum
                    ' NaN compares false with everything, so the explicit IsNaN test is what keeps
                    ' NaN lengths out of the Else branch. Panels skipped here keep their earlier
                    ' ArrUnitEner values.
                    If ExpandedLgt(PanLgt) < RadPot.StreamLgtIni Or Double.IsNaN(ExpandedLgt(PanLgt)) = True Then
                    Else
                        ' Each term is a square root of an inverse length, and terms 1 and 2 are
                        ' weighted by the cosine and sine of the panel direction. Term 3 for
                        ' ExpandedLgt = 4 is (1/4)^0.5 = 0.5.
                        ArrUnitEner(TransSel, MNum, PanLgt, 1) = (1 * Abs(Cos(PanDir(PanLgt))) / Abs(RadPot.PlaneYLgt(MNum, 1) * 2 + PtLgt(PanLgt) * 2)) ^ 0.5
                        ArrUnitEner(TransSel, MNum, PanLgt, 2) = (1 * Abs(Sin(PanDir(PanLgt))) / Abs(RadPot.PlaneXLgt(MNum, 1) - RadPot.PlaneXLgt(MNum, 2) + PtLgt(PanLgt) * 2)) ^ 0.5
                        ArrUnitEner(TransSel, MNum, PanLgt, 3) = (1 / ExpandedLgt(PanLgt)) ^ 0.5
                        ' Terms 4 to 6 add a plane term to a streamline term scaled by
                        ' StreamLgtIni and by RolZEner, PitZEner, YawXEner or YawYEner. Those
                        ' factors come from Rad_UnitEnergyPitRoll, so it must have run first.
                        Dim IfthThat As Double = 1 / Abs(RadPot.PlaneXLgt(MNum, 1) - RadPot.PlaneXLgt(MNum, 2) + PtLgt(PanLgt) * 2) * RadPot.RollY * Abs(Sin(PanDir(PanLgt))) + 1 / ExpandedLgt(PanLgt) * RadPot.StreamLgtIni * RadPot.RolZEner * Abs(PanExtendY(PanLgt)) / Abs(RadPot.PlaneYLgt(MNum, 1) + PtLgt(PanLgt))
                        ArrUnitEner(TransSel, MNum, PanLgt, 4) = (IfthThat) ^ 0.5
                        IfthThat = 1 / Abs(RadPot.PlaneYLgt(MNum, 1) - RadPot.PlaneYLgt(MNum, 2) + PtLgt(PanLgt) * 2) * RadPot.PitchX * Abs(Cos(PanDir(PanLgt))) + 1 / ExpandedLgt(PanLgt) * RadPot.StreamLgtIni * RadPot.PitZEner * Abs(PanExtendX(PanLgt)) / Abs(RadPot.PlaneXLgt(MNum, 1) + PtLgt(PanLgt))
                        ArrUnitEner(TransSel, MNum, PanLgt, 5) = (IfthThat) ^ 0.5
                        IfthThat = 1 / ExpandedLgt(PanLgt) * RadPot.StreamLgtIni * RadPot.YawXEner * Abs(PanExtendY(PanLgt)) / Abs(RadPot.PlaneYLgt(MNum, 1) + PtLgt(PanLgt)) + 1 / ExpandedLgt(PanLgt) * RadPot.StreamLgtIni * RadPot.YawYEner * Abs(PanExtendX(PanLgt)) / Abs(RadPot.PlaneXLgt(MNum, 1) + PtLgt(PanLgt))
                        ArrUnitEner(TransSel, MNum, PanLgt, 6) = (IfthThat) ^ 0.5
                    End If
                Next
                ' DefAng has the opposite sign to DrAng and turns the directions back into
                ' TransSel's frame.
                Dim DefAng As Double = (PHeadAng(MNum) - PHeadAng(TransSel)) / 180 * PI
                For PanLgt = 1 To PanNum
                    InterDir(TransSel, MNum, PanLgt) = PanDir(PanLgt) + DefAng
                    ' A single wrap brings the angle into 0 to 2π for sums just outside that
                    ' range. For example, PanDir = −π/2 with DefAng = 0 becomes 3π/2.
                    If InterDir(TransSel, MNum, PanLgt) > PI * 2 Then
                        InterDir(TransSel, MNum, PanLgt) = InterDir(TransSel, MNum, PanLgt) - PI * 2
                    ElseIf InterDir(TransSel, MNum, PanLgt) < 0 Then
                        InterDir(TransSel, MNum, PanLgt) = InterDir(TransSel, MNum, PanLgt) + PI * 2
                    End If
                    InterCtLgt(TransSel, MNum, PanLgt) = IntLgtExd(PanLgt)
                    InterPtLgt(TransSel, MNum, PanLgt) = PtLgt(PanLgt)
                Next
            End If
        Next
    End Sub
    ''' <summary>
    ''' The file Model_&lt;MNum&gt;\MeshInfor under FolderAdd is read in one go. Its first line
    ''' gives a count, and the line at that index gives the panel count.
    ''' </summary>
    Private Function Model_PanNumber(ByVal MNum)
        Dim MeshIn As String = FolderAdd & "\Model_" & MNum & "\MeshInfor"
        Dim sr_MeshIn As New StreamReader(MeshIn)
        Dim str_MeshIn As String
        str_MeshIn = sr_MeshIn.ReadToEnd() '讀到最後一行
        sr_MeshIn.Close()
        ' Splitting on vbCr alone leaves any line feed at the start of the following entry.
        ' TextNumber receives these whitespace-split tokens.
        Dim str_MeshIn_AllLine As String() = str_MeshIn.Split(vbCr)
        Dim LineCount As Integer = 0
        Dim StrSplit As String() = str_MeshIn_AllLine(LineCount).Split()
        StrSplit = str_MeshIn_AllLine(0).Split()
        Dim NodeNum As Integer = TextNumber(StrSplit, 3)
        ' The line index is the count from the header, so the file must have at least NodeNum + 1
        ' lines or indexing throws.
        StrSplit = str_MeshIn_AllLine(NodeNum).Split()
        Dim PanNum As Integer = TextNumber(StrSplit, 1)
        Model_PanNumber = PanNum
    End Function
    ''' <summary>
    ''' Every ReDim here is without Preserve, so each call discards all earlier per-model plane and
    ''' streamline data. The first index runs to the model count in SetChk.Status(1).
    ''' </summary>
    Sub RadWave()
        ReDim PSurge(SetChk.Status(1))
        ReDim PSway(SetChk.Status(1))
        ReDim PHeadAng(SetChk.Status(1))
        ReDim ModelType(SetChk.Status(1))
        ReDim RadPot.PlaneNor(SetChk.Status(1), 4)
        ReDim RadPot.PlaneTang(SetChk.Status(1), 4)
        ReDim RadPot.PlaneArcL(SetChk.Status(1), 4)
        ReDim RadPot.PlaneDst(SetChk.Status(1), 4)
        ReDim RadPot.PlaneXLgt(SetChk.Status(1), 2)
        ReDim RadPot.PlaneYLgt(SetChk.Status(1), 2)
        ' The second index 1–4 matches the quadrant numbers used by Rad_InteractionWave.
        ' StreamCoor goes up to 11 so that SegNum + 1 stays in range.
        ReDim RadPot.PlaneSegCoorX(SetChk.Status(1), 4, 10)
        ReDim RadPot.PlaneSegCoorY(SetChk.Status(1), 4, 10)
        ReDim RadPot.PlaneSegLgt(SetChk.Status(1), 4)
        ReDim RadPot.PlaneSegForX(SetChk.Status(1), 4, 9)
        ReDim RadPot.PlaneSegForY(SetChk.Status(1), 4, 9)
        ReDim RadPot.StreamA(SetChk.Status(1), 4, 10)
        ReDim RadPot.StreamB(SetChk.Status(1), 4, 10)
        ReDim RadPot.StreamC(SetChk.Status(1), 4, 10)
        ReDim RadPot.StreamCoorX(SetChk.Status(1), 4, 11)
        ReDim RadPot.StreamCoorY(SetChk.Status(1), 4, 11)
        RadWavePlot.Show()
        Dim MNum As Integer = ImCtr.Bnum
        ' The order matters: Rad_StreamLine fills StreamA, StreamB, StreamC and StreamCoor, which
        ' Rad_UnitEnergyPitRoll reads next.
        ReadHydroStatic(MNum)
        ReadOffset(MNum)
        Rad_PlaneSlope(MNum)
        Rad_PlaneSource(MNum)
        Rad_StreamLine(MNum)
        Rad_UnitEnergyPitRoll(MNum)
        Rad_SurfacePlot(MNum)
    End Sub
    ''' <summary>
    ''' Returns the signed arc length of y = A·x² + B·x + C from XL to XU. C has no effect on it,
    ''' and the result is negative when XU &lt; XL.
    ''' </summary>
    Private Function Rad_ChrestLgt(ByVal A, ByVal B, ByVal XL, ByVal XU)
        Dim Xi, Eta, F, Fxu, FxlChrestLgt As Double
        If A <> 0 Then
            Xi = 2 * A * XL + B
            Eta = (1 + Xi ^ 2) ^ 0.5
            ' This is the antiderivative of √(1 + (2Ax + B)²) in the variable ξ = 2Ax + B, divided
            ' by 2A. Log10(…)/Log10(e) is the natural log, and η + ξ is always positive.
            F = (0.5 / A) * ((Xi * Eta / 2) + (Log10(Abs(Eta + Xi)) / Log10(Exp(1)) / 2))
            Xi = 2 * A * XU + B
            Eta = (1 + Xi ^ 2) ^ 0.5
            Fxu = (0.5 / A) * ((Xi * Eta / 2) + (Log10(Abs(Eta + Xi)) / Log10(Exp(1)) / 2))
            FxlChrestLgt = Fxu - F
        Else
            ' When A is 0 the curve is a straight line. For example, B = 1 from 1 to 4 gives √2·3
            ' ≈ 4.243.
            Xi = (1 + B ^ 2) ^ 0.5
            F = Xi * XL
            Fxu = Xi * XU
            FxlChrestLgt = Fxu - F
        End If
        Rad_ChrestLgt = FxlChrestLgt
    End Function
    ''' <summary>
    ''' Three passes run over quadrants 1 and 2, streamline segments 1–9. The first two split each
    ''' segment into 99 pieces and sum piece lengths weighted by |x| or |y| relative to the plane
    ''' length. The third sums whole segment lengths.
    ''' </summary>
    Sub Rad_UnitEnergyPitRoll(ByVal MNum)
        Dim A, B, C, Fxl, Fxu, F As Double
        Dim SubSegNum As Integer = 99
        Dim IntLgt As Double = 0
        Dim XCoor, XCoorB As Double
        For SegRow = 1 To 2
            For SegColoumn = 1 To 9
                ' DltX is always positive, so each piece runs in increasing x from its start
                ' point.
                Dim DltX As Double = Abs(RadPot.StreamCoorX(MNum, SegRow, SegColoumn + 1) - RadPot.StreamCoorX(MNum, SegRow, SegColoumn)) / SubSegNum
                A = RadPot.StreamA(MNum, SegRow, SegColoumn)
                B = RadPot.StreamB(MNum, SegRow, SegColoumn)
                For SubSeg = 1 To SubSegNum
                    ' In quadrant 2 the sampling starts at endpoint SegColoumn + 1 rather than
                    ' SegColoumn.
                    If SegRow = 1 Then
                        XCoor = RadPot.StreamCoorX(MNum, SegRow, SegColoumn) + DltX * (SubSeg - 1)
                    Else
                        XCoor = RadPot.StreamCoorX(MNum, SegRow, SegColoumn + 1) + DltX * (SubSeg - 1)
                    End If
                    XCoorB = XCoor + DltX
                    F = Rad_ChrestLgt(A, B, XCoor, XCoorB)
                    ' The weight is the piece midpoint's |x| over |PlaneXLgt|. For example, a
                    ' midpoint at 2, a plane length of 4 and a piece of 0.1 adds 0.05.
                    IntLgt += Abs((XCoor + XCoorB) / 2) / Abs(RadPot.PlaneXLgt(MNum, 1)) * F
                Next
            Next
        Next
        ' These are Double divisions, so a zero weighted total gives infinity or NaN instead of
        ' raising an error.
        RadPot.PitZEner = RadPot.PitchZ / 2 / IntLgt
        RadPot.YawYEner = RadPot.YawY / 2 / IntLgt
        IntLgt = 0
        For SegRow = 1 To 2
            For SegColoumn = 1 To 9
                Dim DltX As Double = Abs(RadPot.StreamCoorX(MNum, SegRow, SegColoumn + 1) - RadPot.StreamCoorX(MNum, SegRow, SegColoumn)) / SubSegNum
                A = RadPot.StreamA(MNum, SegRow, SegColoumn)
                B = RadPot.StreamB(MNum, SegRow, SegColoumn)
                C = RadPot.StreamC(MNum, SegRow, SegColoumn)
                For SubSeg = 1 To SubSegNum
                    If SegRow = 1 Then
                        XCoor = RadPot.StreamCoorX(MNum, SegRow, SegColoumn) + DltX * (SubSeg - 1)
                    Else
                        XCoor = RadPot.StreamCoorX(MNum, SegRow, SegColoumn + 1) + DltX * (SubSeg - 1)
                    End If
                    XCoorB = XCoor + DltX
                    F = Rad_ChrestLgt(A, B, XCoor, XCoorB)
                    Fxl = A * XCoor ^ 2 + B * XCoor + C
                    Fxu = A * XCoorB ^ 2 + B * XCoorB + C
                    ' Here the weight is the average |y| at the two piece ends, taken from the
                    ' segment's parabola, over |PlaneYLgt|.
                    IntLgt += Abs((Fxl + Fxu) / 2) / Abs(RadPot.PlaneYLgt(MNum, 1)) * F
                Next
            Next
        Next
        RadPot.RolZEner = RadPot.RollZ / 2 / IntLgt
        RadPot.YawXEner = RadPot.YawX / 2 / IntLgt
        IntLgt = 0
        For SegRow = 1 To 2
            For SegColoumn = 1 To 9
                A = RadPot.StreamA(MNum, SegRow, SegColoumn)
                B = RadPot.StreamB(MNum, SegRow, SegColoumn)
                C = RadPot.StreamC(MNum, SegRow, SegColoumn)
                ' Quadrant 2 swaps the endpoints, which flips the sign of each returned length
                ' relative to quadrant 1 for the same ordering.
                If SegRow = 1 Then
                    XCoor = RadPot.StreamCoorX(MNum, SegRow, SegColoumn)
                    XCoorB = RadPot.StreamCoorX(MNum, SegRow, SegColoumn + 1)
                Else
                    XCoor = RadPot.StreamCoorX(MNum, SegRow, SegColoumn + 1)
                    XCoorB = RadPot.StreamCoorX(MNum, SegRow, SegColoumn)
                End If
                F = Rad_ChrestLgt(A, B, XCoor, XCoorB)
                IntLgt += F
            Next
        Next
        ' StreamLgtIni becomes the lower limit and scale for ExpandedLgt in Rad_InteractionWave.
        RadPot.StreamLgtIni = IntLgt
    End Sub
End Class
