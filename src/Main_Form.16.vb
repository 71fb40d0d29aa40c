Option Explicit On

Imports System.Numerics
Imports System.String

Partial Public Class Main_Form
    Inherits System.Windows.Forms.Form

    Sub GGNCAL_R4(ByVal I, ByVal J, ByVal AK, ByRef ZGX, ByRef ZGY, ByRef ZGZ, ByRef ZGN, ByRef ZTX, ByRef ZTY, ByRef ZTZ, ByRef ZTN)

        Dim R, DEFX, DEFY, AMX, B, EKI, FAIID, FAIJD, AIKID, AJKID, BJ0, BJ1 As Double
        Dim ZEROCM, ZTOUT As Complex

        ' Outputs are overwritten on entry rather than accumulated across calls, and the loop
        ' below depends on starting from zero.
        ZGX = New Complex(0.0, 0.0)
        ZGY = New Complex(0.0, 0.0)
        ZGZ = New Complex(0.0, 0.0)
        ZGN = New Complex(0.0, 0.0)
        ZTX = New Complex(0.0, 0.0)
        ZTY = New Complex(0.0, 0.0)
        ZTZ = New Complex(0.0, 0.0)
        ZTN = New Complex(0.0, 0.0)

        ' R ends at +1 and never changes, so the x difference and the R factors in the sums never
        ' flip sign; only B alternates.
        R = -1.0                                '符号設定パラメータR
        R = -R                                    '初回は正になる
        B = -1.0                                '符号設定パラメータB

        For M As Integer = 1 To 2               '符号反転ループ
            B = -B
            DEFX = XP(CInt(I)) * R - XP(CInt(J))
            DEFY = YP(CInt(I)) * B - YP(CInt(J))
            ' The z values are added, not subtracted, so AJKID = AK*(ZP(I)+ZP(J)). For example,
            ' AK=2 with a sum of 0.5 gives exp(-AJKID) = exp(-1) ≈ 0.368.
            AMX = ZP(CInt(I)) + ZP(CInt(J))

            EKI = Math.Sqrt((DEFX ^ 2) + (DEFY ^ 2))    '距離eki

            AIKID = AK * EKI        '波数とEKIとの積　J0(AIKID)となる
            AJKID = AK * AMX        'AJKIDでhankel関数が指数関数的変化

            Dim BRWAVE As New System.Numerics.Complex   'ベッセル関数項 φ

            ' FAIID and FAIJD come back by reference and become the real parts of BRWAVE and
            ' BRWAVE2.
            Me.RWAVE_R4(AIKID, AJKID, FAIID, FAIJD)     'ベッセル関数の呼び出し

            BJ0 = DJBES(0, AIKID)
            BJ1 = DJBES(1, AIKID)

            'BRWAVEでhankel関数を計算
            'ベッセル関数項であるφにコンプレックス関数を与える
            BRWAVE = New Complex(FAIID, -PI * Math.Exp(-AJKID) * BJ0)
            'BRWAVE2でAJKIDの一次までのhankel関数を計算(近似式使わない)
            Dim BRWAVE2 As New Complex(FAIJD, PI * Math.Exp(-AJKID) * BJ1)

            Dim ZGT1 As New Complex                 '透過波用phase

            ' Subtracting a Double from a Complex changes only the real part, so ZEROCM keeps the
            ' imaginary part of -BRWAVE.
            ZEROCM = -BRWAVE - (1 / Math.Sqrt((AIKID * AIKID + AJKID * AJKID)))         '反射波の球面波phase
            '距離が0でなければZGT1を計算
            If Not (EKI = 0.0) Then
                ' The horizontal offset is dotted with components 1 and 2 of VNDS column J and
                ' divided by EKI. The Else branch avoids dividing by zero when both points share x
                ' and y after mirroring.
                ZGT1 = New Complex(-AK * (DEFX * VNDS(1, J) + DEFY * VNDS(2, J)) / EKI * BRWAVE2.Real, -AK * (DEFX * VNDS(1, J) + DEFY * VNDS(2, J)) / EKI * BRWAVE2.Imaginary)
            Else
                ZGT1 = New Complex(0.0, 0.0)
            End If
            ' Component 3 of VNDS column J scales ZEROCM by AK, and this is added to the
            ' horizontal term.
            ZTOUT = ZGT1 + New Complex(AK * VNDS(3, J) * ZEROCM.Real, AK * VNDS(3, J) * ZEROCM.Imaginary)       'ZTOUTに反射波を加算

            '各振幅反射係数ZGを求める（球面波）
            ZGX = CType(ZGX, Complex) - New Complex(2.0 * AK * BRWAVE.Real * R, 2.0 * AK * BRWAVE.Imaginary * R)       'ZGXは2回減算される
            ' Because R is 1, ZGX always equals ZGZ and ZGY equals ZGN, and the same holds for the
            ' ZT sums. After both passes, ZGY = -2AK(BRWAVE at B=+1 minus BRWAVE at B=-1), while
            ' ZGZ subtracts 2AK times the sum of both.
            ZGY = CType(ZGY, Complex) - New Complex(2.0 * AK * BRWAVE.Real * B, 2.0 * AK * BRWAVE.Imaginary * B)       'ZGYは2回減算される
            ZGZ = CType(ZGZ, Complex) - New Complex(2.0 * AK * BRWAVE.Real, 2.0 * AK * BRWAVE.Imaginary)               'ZGZは2回減算される
            ZGN = CType(ZGN, Complex) - New Complex(2.0 * AK * BRWAVE.Real * R * B, 2.0 * AK * BRWAVE.Imaginary * R * B)       'ZGNは2回減算される
            ' The ZT sums follow the same sign pattern as the ZG sums, using ZTOUT in place of
            ' BRWAVE.
            ZTX = CType(ZTX, Complex) - New Complex(2.0 * AK * ZTOUT.Real * R, 2.0 * AK * ZTOUT.Imaginary * R)         'ZTXは2回減算される
            ZTY = CType(ZTY, Complex) - New Complex(2.0 * AK * ZTOUT.Real * B, 2.0 * AK * ZTOUT.Imaginary * B)         'ZTYは2回減算される
            ZTZ = CType(ZTZ, Complex) - New Complex(2.0 * AK * ZTOUT.Real, 2.0 * AK * ZTOUT.Imaginary)                 'ZTZは2回減算される
            ZTN = CType(ZTN, Complex) - New Complex(2.0 * AK * ZTOUT.Real * R * B, 2.0 * AK * ZTOUT.Imaginary * R * B)         'ZTNは2回減算される
        Next M
    End Sub

    ''' <summary>
    ''' Same steps as GGNCAL_R4, except that FAIID, FAIJD and the order 0 and 1 values come from
    ''' RWAVE_R5 and DJBES_R5.
    ''' </summary>
    Sub GGNCAL_R5(ByVal I, ByVal J, ByVal AK, ByRef ZGX, ByRef ZGY, ByRef ZGZ, ByRef ZGN, ByRef ZTX, ByRef ZTY, ByRef ZTZ, ByRef ZTN)

        Dim R, DEFX, DEFY, AMX, B, EKI, FAIID, FAIJD, AIKID, AJKID, BJ0, BJ1 As Double
        Dim ZEROCM, ZTOUT As Complex

        ZGX = New Complex(0.0, 0.0)
        ZGY = New Complex(0.0, 0.0)
        ZGZ = New Complex(0.0, 0.0)
        ZGN = New Complex(0.0, 0.0)
        ZTX = New Complex(0.0, 0.0)
        ZTY = New Complex(0.0, 0.0)
        ZTZ = New Complex(0.0, 0.0)
        ZTN = New Complex(0.0, 0.0)

        R = -1.0                                '符号設定パラメータR
        R = -R                                    '初回は正になる
        B = -1.0                                '符号設定パラメータB

        For M As Integer = 1 To 2               '符号反転ループ
            B = -B
            DEFX = XP(CInt(I)) * R - XP(CInt(J))
            DEFY = YP(CInt(I)) * B - YP(CInt(J))
            AMX = ZP(CInt(I)) + ZP(CInt(J))

            EKI = Math.Sqrt((DEFX ^ 2) + (DEFY ^ 2))    '距離eki

            AIKID = AK * EKI        '波数とEKIとの積　J0(AIKID)となる
            AJKID = AK * AMX        'AJKIDでhankel関数が指数関数的変化

            Dim BRWAVE As New System.Numerics.Complex   'ベッセル関数項 φ

            Me.RWAVE_R5(AIKID, AJKID, FAIID, FAIJD)     'ベッセル関数の呼び出し

            BJ0 = DJBES_R5(0, AIKID)
            BJ1 = DJBES_R5(1, AIKID)

            'BRWAVEでhankel関数を計算
            'ベッセル関数項であるφにコンプレックス関数を与える
            BRWAVE = New Complex(FAIID, -PI * Math.Exp(-AJKID) * BJ0)
            'BRWAVE2でAJKIDの一次までのhankel関数を計算(近似式使わない)
            Dim BRWAVE2 As New Complex(FAIJD, PI * Math.Exp(-AJKID) * BJ1)

            Dim ZGT1 As New Complex                 '透過波用phase

            ZEROCM = -BRWAVE - (1 / Math.Sqrt((AIKID * AIKID + AJKID * AJKID)))         '反射波の球面波phase
            '距離が0でなければZGT1を計算
            If Not (EKI = 0.0) Then
                ' Zero horizontal distance again skips the division and leaves the horizontal term
                ' at zero.
                ZGT1 = New Complex(-AK * (DEFX * VNDS(1, J) + DEFY * VNDS(2, J)) / EKI * BRWAVE2.Real, -AK * (DEFX * VNDS(1, J) + DEFY * VNDS(2, J)) / EKI * BRWAVE2.Imaginary)
            Else
                ZGT1 = New Complex(0.0, 0.0)
            End If
            ZTOUT = ZGT1 + New Complex(AK * VNDS(3, J) * ZEROCM.Real, AK * VNDS(3, J) * ZEROCM.Imaginary)       'ZTOUTに反射波を加算

            '各振幅反射係数ZGを求める（球面波）
            ZGX = CType(ZGX, Complex) - New Complex(2.0 * AK * BRWAVE.Real * R, 2.0 * AK * BRWAVE.Imaginary * R)       'ZGXは2回減算される
            ZGY = CType(ZGY, Complex) - New Complex(2.0 * AK * BRWAVE.Real * B, 2.0 * AK * BRWAVE.Imaginary * B)       'ZGYは2回減算される
            ZGZ = CType(ZGZ, Complex) - New Complex(2.0 * AK * BRWAVE.Real, 2.0 * AK * BRWAVE.Imaginary)               'ZGZは2回減算される
            ZGN = CType(ZGN, Complex) - New Complex(2.0 * AK * BRWAVE.Real * R * B, 2.0 * AK * BRWAVE.Imaginary * R * B)       'ZGNは2回減算される
            ZTX = CType(ZTX, Complex) - New Complex(2.0 * AK * ZTOUT.Real * R, 2.0 * AK * ZTOUT.Imaginary * R)         'ZTXは2回減算される
            ZTY = CType(ZTY, Complex) - New Complex(2.0 * AK * ZTOUT.Real * B, 2.0 * AK * ZTOUT.Imaginary * B)         'ZTYは2回減算される
            ZTZ = CType(ZTZ, Complex) - New Complex(2.0 * AK * ZTOUT.Real, 2.0 * AK * ZTOUT.Imaginary)                 'ZTZは2回減算される
            ZTN = CType(ZTN, Complex) - New Complex(2.0 * AK * ZTOUT.Real * R * B, 2.0 * AK * ZTOUT.Imaginary * R * B)         'ZTNは2回減算される
        Next M
    End Sub

End Class
