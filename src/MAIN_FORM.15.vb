' Sums complex influence terms for a point pair I, J at wavenumber AK over two horizontal images
' of I, each using ZP(I)+ZP(J) as vertical separation. Both routines read XP, YP, ZP and VNDS.
' They differ only in whether RWAVE_R2 or RWAVE_R3 supplies GR and GI. Each pass builds GZ and a
' VNDS-weighted GT4, then subtracts them, scaled by 2·AK and sign factors, from eight ByRef
' totals.
Imports System.Numerics

Partial Public Class Main_Form
    Inherits System.Windows.Forms.Form

#Region "(R3)"

#Region "Ray"

    ''' <summary>
    ''' Outputs are reset to zero first, so each call returns fresh totals; ZG* collect GZ and ZT*
    ''' collect GT4.
    ''' </summary>
    Public Sub GGNCAL_R2(ByVal I, ByVal J, ByVal AK, ByRef ZGX, ByRef ZGY,
                     ByRef ZGZ, ByRef ZGN, ByRef ZTX, ByRef ZTY,
                     ByRef ZTZ, ByRef ZTN)
        Dim GR, GI, RTX, RTY, RTZ, RT2, RT, SRT As Double
        Dim SRZ, J0, J1 As Double
        Dim GZ, GT1, GT3, VDS, GT4 As System.Numerics.Complex
        Dim B, E As Double
        Dim LL As Integer
        ZGX = New System.Numerics.Complex(0, 0)
        ZGY = New System.Numerics.Complex(0, 0)
        ZGZ = New System.Numerics.Complex(0, 0)
        ZGN = New System.Numerics.Complex(0, 0)
        ZTX = New System.Numerics.Complex(0, 0)
        ZTY = New System.Numerics.Complex(0, 0)
        ZTZ = New System.Numerics.Complex(0, 0)
        ZTN = New System.Numerics.Complex(0, 0)

        ' B ends at +1 and stays there, so B factors leave terms unchanged; E starts at -1 so the
        ' first pass flips it to +1.
        B = -1
        B = -B
        E = -1
        For LL = 1 To 2
            E = -E
            RTX = XP(I) * B - XP(J)
            RTY = YP(I) * E - YP(J)
            RTZ = ZP(I) + ZP(J)
            RT2 = RTX ^ 2 + RTY ^ 2
            RT = Math.Sqrt(RT2)
            ' Example: AK = 2, RT = 0.5, RTZ = 1.5 give SRT = 1 and SRZ = 3, so the exponential
            ' terms below scale by Exp(-3), about 0.0498.
            SRT = AK * RT
            SRZ = AK * RTZ
            Call RWAVE_R2(SRT, SRZ, GR, GI)
            J0 = DJBES(0, SRT)
            J1 = DJBES(1, SRT)
            GZ = New Complex(GR, -PI * Math.Exp(-SRZ) * J0)
            GT1 = New Complex(GI, PI * Math.Exp(-SRZ) * J1)
            ' With SRT = 1 and SRZ = 3, the subtracted reciprocal is 1/Sqrt(10), about 0.316.
            GT3 = -GZ - (1 / Math.Sqrt(SRT * SRT + SRZ * SRZ))
            ' At RT = 0 the horizontal direction RTX/RT, RTY/RT is undefined, so that term is zero
            ' instead.
            If (RT = 0.0) Then
                VDS = New Complex(0.0, 0.0)
            Else
                ' Projects VNDS(1..2, J) onto the horizontal unit direction and scales GT1 by -AK
                ' times that projection.
                VDS = New Complex(-AK * (RTX * VNDS(1, J) + RTY * VNDS(2, J)) / RT * GT1.Real, -AK * (RTX * VNDS(1, J) + RTY * VNDS(2, J)) / RT * GT1.Imaginary)
            End If
            ' VNDS(3, J) weights the vertical part GT3.
            GT4 = VDS + New Complex(AK * VNDS(3, J) * GT3.Real, AK * VNDS(3, J) * GT3.Imaginary)
            ZGX -= New Complex(2.0 * AK * GZ.Real * B, 2.0 * AK * GZ.Imaginary * B)
            ' Because E flips sign, ZGY and ZGN take the difference of the two passes, while ZGX
            ' and ZGZ take their sum.
            ZGY -= New Complex(2.0 * AK * GZ.Real * E, 2.0 * AK * GZ.Imaginary * E)
            ZGZ -= New Complex(2.0 * AK * GZ.Real, 2.0 * AK * GZ.Imaginary)
            ZGN -= New Complex(2.0 * AK * GZ.Real * B * E, 2.0 * AK * GZ.Imaginary * B * E)
            ZTX -= New Complex(2.0 * AK * GT4.Real * B, 2.0 * AK * GT4.Imaginary * B)
            ZTY -= New Complex(2.0 * AK * GT4.Real * E, 2.0 * AK * GT4.Imaginary * E)
            ZTZ -= New Complex(2.0 * AK * GT4.Real, 2.0 * AK * GT4.Imaginary)
            ZTN -= New Complex(2.0 * AK * GT4.Real * B * E, 2.0 * AK * GT4.Imaginary * B * E)
        Next LL
    End Sub

    ''' <summary>
    ''' Same as GGNCAL_R2 except RWAVE_R3 supplies GR and GI; change both together when editing the
    ''' shared formulas.
    ''' </summary>
    Public Sub GGNCAL_R3(ByVal I, ByVal J, ByVal AK, ByRef ZGX, ByRef ZGY,
                     ByRef ZGZ, ByRef ZGN, ByRef ZTX, ByRef ZTY,
                     ByRef ZTZ, ByRef ZTN)
        Dim GR, GI, RTX, RTY, RTZ, RT2, RT, SRT As Double
        Dim SRZ, J0, J1 As Double
        Dim GZ, GT1, GT3, VDS, GT4 As System.Numerics.Complex
        Dim B, E As Double
        Dim LL As Integer
        ZGX = New System.Numerics.Complex(0, 0)
        ZGY = New System.Numerics.Complex(0, 0)
        ZGZ = New System.Numerics.Complex(0, 0)
        ZGN = New System.Numerics.Complex(0, 0)
        ZTX = New System.Numerics.Complex(0, 0)
        ZTY = New System.Numerics.Complex(0, 0)
        ZTZ = New System.Numerics.Complex(0, 0)
        ZTN = New System.Numerics.Complex(0, 0)

        B = -1
        B = -B
        E = -1

        For LL = 1 To 2
            E = -E
            RTX = XP(I) * B - XP(J)
            RTY = YP(I) * E - YP(J)
            RTZ = ZP(I) + ZP(J)
            RT2 = RTX ^ 2 + RTY ^ 2
            RT = Math.Sqrt(RT2)
            SRT = AK * RT
            SRZ = AK * RTZ ' I and J are the source and the receiver
            Call RWAVE_R3(SRT, SRZ, GR, GI)
            J0 = DJBES(0, SRT)
            J1 = DJBES(1, SRT)
            GZ = New Complex(GR, -PI * Math.Exp(-SRZ) * J0)
            GT1 = New Complex(GI, PI * Math.Exp(-SRZ) * J1)
            GT3 = -GZ - (1 / Math.Sqrt(SRT * SRT + SRZ * SRZ))

            If (RT <> 0.0) Then
                VDS = New Complex((-AK * (RTX * VNDS(1, J) + RTY * VNDS(2, J)) / RT) * GT1.Real, (-AK * (RTX * VNDS(1, J) + RTY * VNDS(2, J)) / RT) * GT1.Imaginary)
            Else
                VDS = New Complex(0.0, 0.0)
            End If
            GT4 = VDS + New Complex(AK * VNDS(3, J) * GT3.Real, AK * VNDS(3, J) * GT3.Imaginary)

            ZGX -= New Complex(2.0 * AK * GZ.Real * B, 2.0 * AK * GZ.Imaginary * B)
            ZGY -= New Complex(2.0 * AK * GZ.Real * E, 2.0 * AK * GZ.Imaginary * E)
            ZGZ -= New Complex(2.0 * AK * GZ.Real, 2.0 * AK * GZ.Imaginary)
            ZGN -= New Complex(2.0 * AK * GZ.Real * B * E, 2.0 * AK * GZ.Imaginary * B * E)
            ZTX -= New Complex(2.0 * AK * GT4.Real * B, 2.0 * AK * GT4.Imaginary * B)
            ZTY -= New Complex(2.0 * AK * GT4.Real * E, 2.0 * AK * GT4.Imaginary * E)
            ZTZ -= New Complex(2.0 * AK * GT4.Real, 2.0 * AK * GT4.Imaginary)
            ZTN -= New Complex(2.0 * AK * GT4.Real * B * E, 2.0 * AK * GT4.Imaginary * B * E)
        Next LL
    End Sub

#End Region

#End Region

End Class
