' Computes a total for one ray potential by building a curve offset by WNLgt from its stream line
' on each of two sides and summing Rad_ChrestLgt over that curve's ten segments. For each side, 11
' points are placed: one on the Y axis, nine pushed along the normal of the stored parabolic
' pieces, and one on the X axis. A chain of quadratics is fitted through these points with
' matching slopes. The per-side sums accumulate into zz1.
Imports System.Drawing.Imaging.ColorMatrix
Imports Diffraction_Simulation.Main_Form
Imports System.Drawing.Drawing2D
Imports System.IO

Partial Public Class Main_Form
    Inherits System.Windows.Forms.Form

    '=================================================================================
    '   Объявление переменных, используемых в разных частях программы
    '=================================================================================

#Region "Light ray output"
    '-------------------------------------------------------------------------------------------------------------------
    'expanded stream of radiation without energy correction, object space
    '-------------------------------------------------------------------------------------------------------------------
    Private Function Rad_ExpandedStreamLgt(ByVal MNum, ByVal WNLgt)

        'MNum - raypotenntials nymber (1..Maxrays)
        'WNLgt - rayline density

        Dim CCoefIJLgt11, CCoefIJLgt12, CCoefIJLgt13, CCoefLgt1(10), CCoefLgt2(10), CCoefLgt3(10), Sum2Lgt, ROstLgt, SinGammaLgt, CosGammaLgt, YStartLgt(11),
        XStartLgt(11) As Double

        Dim ALgt, XIJLgt, BStrLgt As Double
        Dim CStrLgt, SIGNPLgt, SIGNMLgt As Double
        Dim zz1 As Double

        ' zz1 collects the contributions of both sides, so it is cleared once, before the side
        ' loop.
        zz1 = 0.0
        XStartLgt(1) = 0.0
        YStartLgt(1) = RadPot.PlaneYLgt(MNum, 1) + WNLgt


        For I = 1 To 2

            '-------------------------------------------------------------------------------------------------------------------
            ' initial coordinates, the first step of the algorithm
            '-------------------------------------------------------------------------------------------------------------------
            For j = 2 To 10
                XIJLgt = RadPot.StreamCoorX(MNum, I, j)
                ALgt = RadPot.StreamA(MNum, I, j - 1)
                BStrLgt = RadPot.StreamB(MNum, I, j - 1)
                CStrLgt = RadPot.StreamC(MNum, I, j - 1)

                ' -1/(2Ax+B) is the slope of the normal to y=Ax²+Bx+C at x, so this is the
                ' normal's angle.
                SinGammaLgt = Math.Atan(-1 / (2 * ALgt * XIJLgt + BStrLgt))

                ' Together with the next check, a negative angle is moved up by π, giving a value
                ' in [0, π]. For example, A=1, B=0, x=0.5 gives atan(-1)=-π/4, which becomes 3π/4.
                If SinGammaLgt < 0 Then
                    SinGammaLgt = 2 * PI + SinGammaLgt
                End If

                If SinGammaLgt > PI Then
                    SinGammaLgt = SinGammaLgt - PI
                End If

                XStartLgt(j) = RadPot.StreamCoorX(MNum, I, j) + WNLgt * Math.Cos(SinGammaLgt)
                YStartLgt(j) = RadPot.StreamCoorY(MNum, I, j) + WNLgt * Math.Sin(SinGammaLgt)
            Next
            ' The end point is pushed away from zero by WNLgt. For example, PlaneX=-3 and
            ' WNLgt=0.5 give -3.5.
            XStartLgt(11) = RadPot.PlaneXLgt(MNum, I) + Math.Sign(RadPot.PlaneXLgt(MNum, I)) * WNLgt
            YStartLgt(11) = 0.0

            '-------------------------------------------------------------------------------------------------------------------
            ' initial coordinates, the second step of the algorithm according to the smoothness of the line
            '-------------------------------------------------------------------------------------------------------------------
            CCoefLgt1(1) = 0.0
            CCoefLgt3(1) = YStartLgt(1)
            ' The first piece is linear, with a=0. Its slope is taken from the first two points
            ' because XStartLgt(1) is zero.
            CCoefLgt2(1) = (YStartLgt(2) - CCoefLgt3(1)) / XStartLgt(2)

            For j = 2 To 10

                ' Sum2Lgt is the previous piece's slope at XStartLgt(j). Reusing it keeps the
                ' joined curve smooth.
                Sum2Lgt = 2 * CCoefLgt1(j - 1) * XStartLgt(j) + CCoefLgt2(j - 1)
                ' The new piece passes through points j and j+1 with slope Sum2Lgt at point j. The
                ' denominator is (X(j+1)-X(j))², so consecutive X values must differ.
                CCoefLgt1(j) = (YStartLgt(j + 1) - YStartLgt(j) + Sum2Lgt * XStartLgt(j) - Sum2Lgt * XStartLgt(j + 1)) / (XStartLgt(j + 1) ^ 2 - 2 * XStartLgt(j) * XStartLgt(j + 1) + XStartLgt(j) ^ 2)
                CCoefLgt2(j) = Sum2Lgt - 2 * CCoefLgt1(j) * XStartLgt(j)
                CCoefLgt3(j) = YStartLgt(j) + CCoefLgt1(j) * XStartLgt(j) ^ 2 - Sum2Lgt * XStartLgt(j)
            Next

            '-------------------------------------------------------------------------------------------------------------------
            'the final count
            '-------------------------------------------------------------------------------------------------------------------

            For j = 1 To 10
                ' The bounds are swapped on the second side, so each segment is passed with the
                ' order of its ends reversed relative to the first side.
                If I = 1 Then
                    SIGNPLgt = XStartLgt(j)
                    SIGNMLgt = XStartLgt(j + 1)
                Else
                    SIGNPLgt = XStartLgt(j + 1)
                    SIGNMLgt = XStartLgt(j)
                End If
                zz1 += Rad_ChrestLgt(CCoefLgt1(j), CCoefLgt2(j), SIGNPLgt, SIGNMLgt)
            Next

        Next

        ' The returned value is the sum over 20 segments, ten from each side.
        Rad_ExpandedStreamLgt = zz1

    End Function

#End Region

End Class
