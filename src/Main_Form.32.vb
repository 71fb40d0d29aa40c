' Builds the data for a colour surface plot of radiated wave amplitude around one model, then
' shows the plot window. A square grid of corner points and panel centres is laid over the plane.
' For each point, the routine finds its quadrant and nearest streamline segment, and from them a
' stream distance and direction. It sums six cosine terms, each with its own phase and
' motion-energy weight, into one amplitude per point. Corner and centre amplitudes share one
' maximum, so both sets are scaled to the same 0..254 range in the shared RadWav structure before
' RadWavePlot.PlotWaveAmp is called.
Imports System.Math
Imports System.Drawing.Drawing2D
Imports Microsoft.VisualBasic
Imports System

Partial Public Class Main_Form
    Inherits System.Windows.Forms.Form

#Region " Subroutine to Generate Radiation Wave Surface Plot "
    ''' <summary>
    ''' MNum selects the model for every RadPot stream and plane lookup. ModelType(MNum) decides the
    ''' plot extents.
    ''' </summary>
    Public Sub Rad_SurfacePlot(ByVal MNum)
        Dim M, N, ISeg As Integer
        ' AreaSize panels per side give NNum = 121 nodes per side. All arrays are used from index
        ' 1, so slot 0 is free; the panel count is later stored in one such slot.
        Dim AreaSize As Integer = 120
        Dim NNum As Integer = AreaSize + 1
        Dim RadSegSpl(,) As Integer
        Dim Qut As Integer
        Dim DimHori, DimVert, ValV, ValH As Double
        Dim VPointX() As Double, VPointY() As Double
        Dim Ver_SegNum As Integer
        Dim NOrmLength As Integer
        Dim ValX, ValY, ValZ, DelX, DelY, MotSlope, Dist, Switch As Double
        Dim HpointX() As Double, HpointY() As Double

        Dim PX, PY, PZ, PtoSegDist, XNLength, nLenMin, nLenMax As Double
        Dim Streamlength(), MotAngle(), StreamHeightC() As Double
        Dim StreamlengthH(), MotAngleH(), StreamHeightH() As Double
        Dim LengthStartA, LengthStartB, LengthStartC As Double

        ' Cylinders scale both half-extents by 40, while other models stretch 16 across and 80 up.
        ' For example, PlaneXLgt = 3 on a cylinder gives DimHori = 120.
        If ModelType(MNum) = "Cylinder" Then
            DimHori = RadPot.PlaneXLgt(MNum, 1) * 40 : DimVert = RadPot.PlaneYLgt(MNum, 1) * 40
        Else
            DimHori = RadPot.PlaneXLgt(MNum, 1) * 16 : DimVert = RadPot.PlaneYLgt(MNum, 1) * 80
        End If

        ' Each half-extent is split into 60 steps, so the grid is symmetric about the origin. With
        ' DimHori = 120, ValH = 2, so M = 1 gives x = 120, M = 61 gives 0, and M = 121 gives -120.
        ValV = DimVert / (AreaSize / 2) : ValH = DimHori / (AreaSize / 2)
        ReDim VPointX(NNum * NNum) : ReDim VPointY(NNum * NNum)

        For M = 1 To NNum
            For N = 1 To NNum
                ' N moves fastest and steps y downward, while M steps x. Node 1 is the corner
                ' (DimHori, DimVert).
                ISeg = N + NNum * (M - 1)  'Calculate the Grid Points' X- and Y-coordinates
                VPointX(ISeg) = DimHori - ValH * (M - 1)
                VPointY(ISeg) = DimVert - ValV * (N - 1)
            Next
        Next

        ReDim RadSegSpl(AreaSize * AreaSize, 4)
        For M = 1 To AreaSize
            For N = 1 To AreaSize
                ISeg = N + AreaSize * (M - 1)  'Calculate the Segment Panels' Nodal Numbering
                ' Example: for M = 1, N = 1 the corners are nodes 1, 2, 122, 123. The order is two
                ' nodes down one x column, then the same two in the next column, not a loop around
                ' the panel rim.
                RadSegSpl(ISeg, 1) = N + NNum * (M - 1)
                RadSegSpl(ISeg, 2) = N + 1 + NNum * (M - 1)
                RadSegSpl(ISeg, 3) = N + NNum * M
                RadSegSpl(ISeg, 4) = N + 1 + NNum * M
            Next
        Next

        ReDim HpointX(AreaSize * AreaSize) : ReDim HpointY(AreaSize * AreaSize)
        For ISeg = 1 To AreaSize * AreaSize  'HpointX,Y are horizontal panel X,Y. VpointX,Y are corner points. Each Hpoint is 
            '                                  the average of 4 Vpoints coordinates
            HpointX(ISeg) = (VPointX(RadSegSpl(ISeg, 1)) + VPointX(RadSegSpl(ISeg, 2)) +
                             VPointX(RadSegSpl(ISeg, 3)) + VPointX(RadSegSpl(ISeg, 4))) / 4
            HpointY(ISeg) = (VPointY(RadSegSpl(ISeg, 1)) + VPointY(RadSegSpl(ISeg, 2)) +
                             VPointY(RadSegSpl(ISeg, 3)) + VPointY(RadSegSpl(ISeg, 4))) / 4
        Next

        ReDim Streamlength(NNum * NNum) : ReDim MotAngle(NNum * NNum)
        ReDim StreamHeightC(NNum * NNum)
        For ISeg = 1 To NNum * NNum
            ' Each quadrant has its own segment-search routine and its own slice of the RadPot
            ' stream tables, so Qut must be found first.
            Qut = QutNum(VPointX(ISeg), VPointY(ISeg))          'Calculte the Streamline Matrix in the Vclosest segment's coordinate
            If Qut = 1 Then
                Ver_SegNum = Rad_SegNum_Qu1(MNum, Qut, VPointX(ISeg), VPointY(ISeg))
            ElseIf Qut = 2 Then
                Ver_SegNum = Rad_SegNum_Qu2(MNum, Qut, VPointX(ISeg), VPointY(ISeg))
            ElseIf Qut = 3 Then
                Ver_SegNum = Rad_SegNum_Qu3(MNum, Qut, VPointX(ISeg), VPointY(ISeg))
            ElseIf Qut = 4 Then
                Ver_SegNum = Rad_SegNum_Qu4(MNum, Qut, VPointX(ISeg), VPointY(ISeg))
            End If

            ' A segment number of 0 means no segment matched, so the point is referred to
            ' whichever of stream points 1 and 10 is nearer. The projection of the offset onto its
            ' own direction equals the straight distance. For example, an offset (3,4) gives 3·0.6
            ' + 4·0.8 = 5.
            If Ver_SegNum = 0 Then
                Dim dist11, Dist24 As Double
                dist11 = Math.Pow((Math.Pow(VPointX(ISeg) - RadPot.StreamCoorX(MNum, Qut, 1), 2) +
                      Math.Pow(VPointY(ISeg) - RadPot.StreamCoorY(MNum, Qut, 1), 2)), 0.5)
                Dist24 = Math.Pow((Math.Pow(VPointX(ISeg) - RadPot.StreamCoorX(MNum, Qut, 10), 2) +
                      Math.Pow(VPointY(ISeg) - RadPot.StreamCoorY(MNum, Qut, 10), 2)), 0.5)
                If dist11 < Dist24 Then
                    MotAngle(ISeg) = Math.Atan2(VPointY(ISeg) - RadPot.StreamCoorY(MNum, Qut, 1),
                        VPointX(ISeg) - RadPot.StreamCoorX(MNum, Qut, 1))
                    Streamlength(ISeg) = (VPointX(ISeg) - RadPot.StreamCoorX(MNum, Qut, 1)) * Math.Cos(MotAngle(ISeg)) +
                        (VPointY(ISeg) - RadPot.StreamCoorY(MNum, Qut, 1)) * Math.Sin(MotAngle(ISeg))
                Else
                    MotAngle(ISeg) = Math.Atan2(VPointY(ISeg) - RadPot.StreamCoorY(MNum, Qut, 10),
                         VPointX(ISeg) - RadPot.StreamCoorX(MNum, Qut, 10))
                    Streamlength(ISeg) = (VPointX(ISeg) - RadPot.StreamCoorX(MNum, Qut, 10)) * Math.Cos(MotAngle(ISeg)) +
                         (VPointY(ISeg) - RadPot.StreamCoorY(MNum, Qut, 10)) * Math.Sin(MotAngle(ISeg))
                End If
            Else
                ' The segment's A, B and C coefficients and its x range define the bracket.
                ' Sorting the two end x values keeps nLenMin ≤ nLenMax whichever way the segment
                ' runs.
                LengthStartA = RadPot.StreamA(MNum, Qut, Ver_SegNum)
                LengthStartB = RadPot.StreamB(MNum, Qut, Ver_SegNum)
                LengthStartC = RadPot.StreamC(MNum, Qut, Ver_SegNum)
                If RadPot.StreamCoorX(MNum, Qut, Ver_SegNum) <= RadPot.StreamCoorX(MNum, Qut, Ver_SegNum + 1) Then
                    nLenMin = RadPot.StreamCoorX(MNum, Qut, Ver_SegNum)
                    nLenMax = RadPot.StreamCoorX(MNum, Qut, Ver_SegNum + 1)
                Else
                    nLenMin = RadPot.StreamCoorX(MNum, Qut, Ver_SegNum + 1)
                    nLenMax = RadPot.StreamCoorX(MNum, Qut, Ver_SegNum)
                End If
                ' The last two arguments are this point's stream-length and angle slots. The next
                ' step reads Streamlength straight after, and the term formulas read both.
                Call Rad_Bisect_Vn(nLenMin, nLenMax, LengthStartA, LengthStartB, LengthStartC,
                                   VPointX(ISeg), VPointY(ISeg), Qut, Streamlength(ISeg), MotAngle(ISeg))
            End If
            ' The expanded length is compared with StreamLgtIni below to decide whether this point
            ' gets an amplitude.
            StreamHeightC(ISeg) = Rad_ExpandedStreamLgt(MNum, Streamlength(ISeg))
        Next

        ReDim StreamlengthH(AreaSize * AreaSize), MotAngleH(AreaSize * AreaSize)
        ReDim StreamHeightH(AreaSize * AreaSize)
        ' Panel centres repeat the corner-point steps using the H arrays. Both passes feed one
        ' colour scale, so they must stay in step.
        For ISeg = 1 To AreaSize * AreaSize
            Qut = QutNum(HpointX(ISeg), HpointY(ISeg))   'Calculte the Streamline Matrix in the Hclosest segment's coordinate
            If Qut = 1 Then
                Ver_SegNum = Rad_SegNum_Qu1(MNum, Qut, HpointX(ISeg), HpointY(ISeg))
            ElseIf Qut = 2 Then
                Ver_SegNum = Rad_SegNum_Qu2(MNum, Qut, HpointX(ISeg), HpointY(ISeg))
            ElseIf Qut = 3 Then
                Ver_SegNum = Rad_SegNum_Qu3(MNum, Qut, HpointX(ISeg), HpointY(ISeg))
            ElseIf Qut = 4 Then
                Ver_SegNum = Rad_SegNum_Qu4(MNum, Qut, HpointX(ISeg), HpointY(ISeg))
            End If
            If Ver_SegNum = 0 Then
                Dim dist12, dist26 As Double
                dist12 = Math.Pow((Math.Pow(HpointX(ISeg) - RadPot.StreamCoorX(MNum, Qut, 1), 2) +
                      Math.Pow(HpointY(ISeg) - RadPot.StreamCoorY(MNum, Qut, 1), 2)), 0.5)
                dist26 = Math.Pow((Math.Pow(HpointX(ISeg) - RadPot.StreamCoorX(MNum, Qut, 10), 2) +
                      Math.Pow(HpointY(ISeg) - RadPot.StreamCoorY(MNum, Qut, 10), 2)), 0.5)
                If dist12 < dist26 Then
                    MotAngleH(ISeg) = Math.Atan2(HpointY(ISeg) - RadPot.StreamCoorY(MNum, Qut, 1),
                          HpointX(ISeg) - RadPot.StreamCoorX(MNum, Qut, 1))
                    StreamlengthH(ISeg) = (HpointX(ISeg) - RadPot.StreamCoorX(MNum, Qut, 1)) * Math.Cos(MotAngleH(ISeg)) +
                          (HpointY(ISeg) - RadPot.StreamCoorY(MNum, Qut, 1)) * Math.Sin(MotAngleH(ISeg))
                Else
                    MotAngleH(ISeg) = Math.Atan2(HpointY(ISeg) - RadPot.StreamCoorY(MNum, Qut, 10),
                          HpointX(ISeg) - RadPot.StreamCoorX(MNum, Qut, 10))
                    StreamlengthH(ISeg) = (HpointX(ISeg) - RadPot.StreamCoorX(MNum, Qut, 10)) * Math.Cos(MotAngleH(ISeg)) +
                          (HpointY(ISeg) - RadPot.StreamCoorY(MNum, Qut, 10)) * Math.Sin(MotAngleH(ISeg))
                End If
            Else
                LengthStartA = RadPot.StreamA(MNum, Qut, Ver_SegNum)
                LengthStartB = RadPot.StreamB(MNum, Qut, Ver_SegNum)
                LengthStartC = RadPot.StreamC(MNum, Qut, Ver_SegNum)
                If RadPot.StreamCoorX(MNum, Qut, Ver_SegNum) <= RadPot.StreamCoorX(MNum, Qut, Ver_SegNum + 1) Then
                    nLenMin = RadPot.StreamCoorX(MNum, Qut, Ver_SegNum)
                    nLenMax = RadPot.StreamCoorX(MNum, Qut, Ver_SegNum + 1)
                Else
                    nLenMin = RadPot.StreamCoorX(MNum, Qut, Ver_SegNum + 1)
                    nLenMax = RadPot.StreamCoorX(MNum, Qut, Ver_SegNum)
                End If
                Call Rad_Bisect_Vn(nLenMin, nLenMax, LengthStartA, LengthStartB, LengthStartC,
                                   HpointX(ISeg), HpointY(ISeg), Qut, StreamlengthH(ISeg), MotAngleH(ISeg))
            End If
            StreamHeightH(ISeg) = Rad_ExpandedStreamLgt(MNum, StreamlengthH(ISeg))
        Next

        N = 3 : Dim SYmOMe As Double : SYmOMe = 0.0
        ' Index 1 holds corner-point data and index 2 holds panel-centre amplitudes. Row 2 of X
        ' and Y is reused below for the wall profile. ReDim clears old values, so skipped points
        ' read 0.
        ReDim RadWav.X(2, NNum * NNum), RadWav.Y(2, NNum * NNum), RadWav.WampCol(2, NNum * NNum, 1)
        ReDim RadWav.Panel(2, AreaSize * AreaSize, 4)

        Dim MaxDist As Double = 0
        For ISeg = 1 To NNum * NNum
            If MaxDist < Abs(Streamlength(ISeg)) Then MaxDist = Abs(Streamlength(ISeg))
        Next
        Dim LCoef, WAmpMax As Double : WAmpMax = 0
        Dim Terms(), STerm As Double
        ' Every term's phase is 2π·L/LCoef + WaveLPhs(k). For example, L = LCoef/4 with zero phase
        ' gives cos(π/2) = 0.
        LCoef = Wlength(ImCtr.WLgt)
        For ISeg = 1 To NNum * NNum
            ' Points whose height is below StreamLgtIni or NaN are skipped. The NaN test is needed
            ' because any comparison with NaN is false. Skipped entries stay 0 and later map to
            ' 127.
            If StreamHeightC(ISeg) < RadPot.StreamLgtIni Or Double.IsNaN(StreamHeightC(ISeg)) Then Continue For
            ReDim Terms(6)
            ' Terms 1 and 2 fall off as the square root of an inverse distance-like sum. They take
            ' their sign from cos θ and sin θ, so they flip across the axes. At θ = 0, term 1 has
            ' full weight and term 2 none.
            Terms(1) = Math.Cos(Streamlength(ISeg) / LCoef * 2.0 * PI + ImCtr.WaveLPhs(1)) *
                  (1 * Math.Abs(Math.Cos(MotAngle(ISeg))) /
                  Math.Abs(RadPot.PlaneYLgt(MNum, 1) * 2 + Streamlength(ISeg) * 2)) ^ 0.5 * Math.Sign(Math.Cos(MotAngle(ISeg)))

            Terms(2) = Math.Cos(Streamlength(ISeg) / LCoef * 2.0 * PI + ImCtr.WaveLPhs(2)) *
                  (1 * Math.Abs(Math.Sin(MotAngle(ISeg))) /
                  Math.Abs(RadPot.PlaneXLgt(MNum, 1) - RadPot.PlaneXLgt(MNum, 2) + Streamlength(ISeg) * 2)) ^ 0.5 * Math.Sign(Math.Sin(MotAngle(ISeg)))

            ' Term 3 has no sign factor, so it is the same on every side at equal stream height.
            Terms(3) = Math.Cos(Streamlength(ISeg) / LCoef * 2.0 * PI + ImCtr.WaveLPhs(3)) *
                  (1 / StreamHeightC(ISeg)) ^ 0.5   ' corresponding to StreamLength = 1
            ' SYmOMe is scratch space for term 4. It combines a RollY part weighted by |sin θ| and
            ' a RolZEner part that grows with |y|. Taking the absolute value before the square
            ' root keeps the root real, and the sign comes from sin θ.
            SYmOMe = 1 / Math.Abs(RadPot.PlaneXLgt(MNum, 1) - RadPot.PlaneXLgt(MNum, 2) + Streamlength(ISeg) * 2) *
                  RadPot.RollY * Math.Abs(Math.Sin(MotAngle(ISeg))) +
                  1 / StreamHeightC(ISeg) * RadPot.StreamLgtIni * RadPot.RolZEner * Abs(VPointY(ISeg)) /
                  Math.Abs(RadPot.PlaneYLgt(MNum, 1) + Streamlength(ISeg))
            Terms(4) = Math.Cos(Streamlength(ISeg) / LCoef * 2.0 * PI + ImCtr.WaveLPhs(4)) *
                  Math.Abs(SYmOMe) ^ 0.5 * Math.Sign(Math.Sin(MotAngle(ISeg)))
            ' Term 5 mirrors term 4 with PitchX, |cos θ|, |x| and the sign of cos θ.
            SYmOMe = 1 / Math.Abs(RadPot.PlaneYLgt(MNum, 1) - RadPot.PlaneYLgt(MNum, 2) + Streamlength(ISeg) * 2) *
                  RadPot.PitchX * Math.Abs(Math.Cos(MotAngle(ISeg))) +
                  1 / StreamHeightC(ISeg) * RadPot.StreamLgtIni * RadPot.PitZEner * Abs(VPointX(ISeg)) /
                  Math.Abs(RadPot.PlaneXLgt(MNum, 1) + Streamlength(ISeg))
            Terms(5) = Math.Cos(Streamlength(ISeg) / LCoef * 2.0 * PI + ImCtr.WaveLPhs(5)) *
                  Math.Abs(SYmOMe) ^ 0.5 * Math.Sign(Math.Cos(MotAngle(ISeg)))
            ' Term 6 adds the two yaw parts and carries no sign factor.
            SYmOMe = 1 / StreamHeightC(ISeg) * RadPot.StreamLgtIni * RadPot.YawXEner * Abs(VPointY(ISeg)) / Abs(RadPot.PlaneYLgt(MNum, 1) + Streamlength(ISeg)) +
                  1 / StreamHeightC(ISeg) * RadPot.StreamLgtIni * RadPot.YawYEner * Abs(VPointX(ISeg)) / Abs(RadPot.PlaneXLgt(MNum, 1) + Streamlength(ISeg))
            Terms(6) = Math.Cos(Streamlength(ISeg) / LCoef * 2.0 * PI + ImCtr.WaveLPhs(6)) *
                  Math.Abs(SYmOMe) ^ 0.5

            ' The amplitude is the EnerMot-weighted sum of the six terms. WAmpMax keeps the
            ' largest magnitude across both the corner and centre passes.
            RadWav.WampCol(1, ISeg, 1) = 0.0
            For ISeg2 = 1 To 6
                RadWav.WampCol(1, ISeg, 1) += Terms(ISeg2) * ImCtr.EnerMot(ISeg2)
            Next
            If WAmpMax < Abs(RadWav.WampCol(1, ISeg, 1)) Then WAmpMax = Abs(RadWav.WampCol(1, ISeg, 1))
        Next
        ' The panel count, 14400, is kept in the otherwise unused zero slot.
        RadWav.Panel(1, 0, 0) = AreaSize * AreaSize     'number of panels
        For ISeg = 1 To AreaSize * AreaSize
            ' This is the same formula set as the corner pass, applied to panel centres. Any
            ' change to a term must be made in both loops.
            If StreamHeightH(ISeg) < RadPot.StreamLgtIni Or Double.IsNaN(StreamHeightH(ISeg)) Then Continue For
            ReDim Terms(6)
            Terms(1) = Math.Cos(StreamlengthH(ISeg) / LCoef * 2.0 * PI + ImCtr.WaveLPhs(1)) *
                  (1 * Math.Abs(Math.Cos(MotAngleH(ISeg))) /
                  Math.Abs(RadPot.PlaneYLgt(MNum, 1) * 2 + StreamlengthH(ISeg) * 2)) ^ 0.5 * Math.Sign(Math.Cos(MotAngleH(ISeg)))

            Terms(2) = Math.Cos(StreamlengthH(ISeg) / LCoef * 2.0 * PI + ImCtr.WaveLPhs(2)) *
                  (1 * Math.Abs(Math.Sin(MotAngleH(ISeg))) /
                  Math.Abs(RadPot.PlaneXLgt(MNum, 1) - RadPot.PlaneXLgt(MNum, 2) + StreamlengthH(ISeg) * 2)) ^ 0.5 * Math.Sign(Math.Sin(MotAngleH(ISeg)))

            Terms(3) = Math.Cos(StreamlengthH(ISeg) / LCoef * 2.0 * PI + ImCtr.WaveLPhs(3)) *
                (1 / StreamHeightH(ISeg)) ^ 0.5   ' corresponding to StreamLength = 1
            SYmOMe = 1 / Math.Abs(RadPot.PlaneXLgt(MNum, 1) - RadPot.PlaneXLgt(MNum, 2) + StreamlengthH(ISeg) * 2) *
                  RadPot.RollY * Math.Abs(Math.Sin(MotAngleH(ISeg))) +
                  1 / StreamHeightH(ISeg) * RadPot.StreamLgtIni * RadPot.RolZEner * Abs(HpointY(ISeg)) /
                  Math.Abs(RadPot.PlaneYLgt(MNum, 1) + StreamlengthH(ISeg))
            Terms(4) = Math.Cos(StreamlengthH(ISeg) / LCoef * 2.0 * PI + ImCtr.WaveLPhs(4)) *
                  Math.Abs(SYmOMe) ^ 0.5 * Math.Sign(Math.Sin(MotAngleH(ISeg)))
            SYmOMe = 1 / Math.Abs(RadPot.PlaneYLgt(MNum, 1) - RadPot.PlaneYLgt(MNum, 2) + StreamlengthH(ISeg) * 2) *
                  RadPot.PitchX * Math.Abs(Math.Cos(MotAngleH(ISeg))) +
                  1 / StreamHeightH(ISeg) * RadPot.StreamLgtIni * RadPot.PitZEner * Abs(HpointX(ISeg)) /
                  Math.Abs(RadPot.PlaneXLgt(MNum, 1) + StreamlengthH(ISeg))
            Terms(5) = Math.Cos(StreamlengthH(ISeg) / LCoef * 2.0 * PI + ImCtr.WaveLPhs(5)) *
                  Math.Abs(SYmOMe) ^ 0.5 * Math.Sign(Math.Cos(MotAngleH(ISeg)))
            SYmOMe = 1 / StreamHeightH(ISeg) * RadPot.StreamLgtIni * RadPot.YawXEner * Abs(HpointY(ISeg)) / Abs(RadPot.PlaneYLgt(MNum, 1) + StreamlengthH(ISeg)) +
                  1 / StreamHeightH(ISeg) * RadPot.StreamLgtIni * RadPot.YawYEner * Abs(HpointX(ISeg)) / Abs(RadPot.PlaneXLgt(MNum, 1) + StreamlengthH(ISeg))
            Terms(6) = Math.Cos(StreamlengthH(ISeg) / LCoef * 2.0 * PI + ImCtr.WaveLPhs(6)) *
                  Math.Abs(SYmOMe) ^ 0.5

            RadWav.WampCol(2, ISeg, 1) = 0.0
            For ISeg2 = 1 To 6
                RadWav.WampCol(2, ISeg, 1) += Terms(ISeg2) * ImCtr.EnerMot(ISeg2)
            Next
            If WAmpMax < Abs(RadWav.WampCol(2, ISeg, 1)) Then WAmpMax = Abs(RadWav.WampCol(2, ISeg, 1))
        Next
        '-----------------------------------------------------------------------------------------------------------------------
        If WAmpMax = 0 Then WAmpMax = 1
        For ISeg = 1 To NNum * NNum                     '--  Map the intensity into RGB values ---------------------
            RadWav.X(1, ISeg) = VPointX(ISeg) : RadWav.Y(1, ISeg) = VPointY(ISeg)  '-------------------------------------
            ' Maps intensity from -WAmpMax..+WAmpMax onto 0..254 (e.g. -WAmpMax gives 0, 0 gives
            ' 127). If every intensity was zero, WAmpMax is set to 1 above, so every value maps
            ' to 127.
            RadWav.WampCol(1, ISeg, 1) = 127 + 127.0 * RadWav.WampCol(1, ISeg, 1) / WAmpMax
        Next
        ' Panel centres use the same WAmpMax as the corners. The corner node numbers copied into
        ' Panel index the corner coordinates held in row 1 of RadWav.X and Y.
        For ISeg = 1 To AreaSize * AreaSize
            RadWav.WampCol(2, ISeg, 1) = 127 + 127.0 * RadWav.WampCol(2, ISeg, 1) / WAmpMax
            RadWav.Panel(1, ISeg, 1) = RadSegSpl(ISeg, 1) : RadWav.Panel(1, ISeg, 2) = RadSegSpl(ISeg, 2)
            RadWav.Panel(1, ISeg, 3) = RadSegSpl(ISeg, 3) : RadWav.Panel(1, ISeg, 4) = RadSegSpl(ISeg, 4)
        Next

        '--------  Water wave profile over the wall (only flat wall)  ------------
        For ISeg = 1 To 10
            ' Quadrant 1 stream points 10 down to 1 fill slots 1..10. Quadrant 2 points 2..10 then
            ' fill slots 11..19, making one 19-point polyline; quadrant 2's point 1 is not copied.
            RadWav.X(2, ISeg) = RadPot.StreamCoorX(MNum, 1, 11 - ISeg)
            RadWav.Y(2, ISeg) = RadPot.StreamCoorY(MNum, 1, 11 - ISeg)
        Next
        For ISeg = 12 To 20
            RadWav.X(2, ISeg - 1) = RadPot.StreamCoorX(MNum, 2, ISeg - 10)
            RadWav.Y(2, ISeg - 1) = RadPot.StreamCoorY(MNum, 2, ISeg - 10)
        Next
        '----------------------------------------------------------------------------
        RadWav.Length = DimHori : RadWav.Width = DimVert
        ' The plot is drawn only after every RadWav field above has been filled.
        Call RadWavePlot.PlotWaveAmp() : RadWavePlot.Show()
    End Sub
#End Region

End Class
