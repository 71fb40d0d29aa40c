' Finds where a target point (Xpt, Ypt) lies relative to parabolic curve pieces y = A·x² + B·x +
' C. The two bisection routines find the curve point whose normal passes through the target, then
' return the normal's angle and the signed distance along it. QutNum classifies the target into
' quadrant 1 to 4, and the bisection routines use that number to choose which half-turn the normal
' angle is reported in. The four Rad_SegNum_Qu routines scan up to ten consecutive pieces read
' from RadPot by MNum, quadrant and step, and return the first piece whose end normals enclose the
' target. They differ only in the half-turn they fold angles into and in the direction of the
' enclosing test.
Imports System.Numerics
Imports System.Drawing.Drawing2D

Partial Public Class Main_Form
    Inherits System.Windows.Forms.Form

#Region "Radiation Pressure Parallelized Functions"
#Region "Subroutines"

    ''' <summary>
    ''' Bisects [xl, xu] for the x where the line from the target meets the parabola at right
    ''' angles, then returns the normal angle there in Rad and the signed distance to the target in
    ''' Lgt. xl and xu must bracket a sign change of the cubic below. If they do not, xl keeps
    ''' moving toward xu and the loop stops on the tolerance, returning a point near xu rather than
    ''' a root.
    ''' </summary>
    Sub Rad_Bisect_Vn(ByVal xl As Object, ByVal xu As Object,
                      ByVal A As Object, ByVal B As Object, ByVal C As Object, ByVal Xpt As Object, ByVal Ypt As Object,
                      ByVal QNum As Object, ByRef Lgt As Object, ByRef Rad As Object)

        Dim fxl, fxu, fxr, xr, ea_ As Double
        Dim Xmin, iteration, iterationcount As Integer
        Dim xrold, ea, test, xx As Double
        Dim A1, A2, A3, A4 As Double
        Dim Ycor As Double
        ' The tolerance is compared with ea, which is a percentage, so the loop runs until xr
        ' changes by less than 1e-13 of its own value, or until 10000 halvings.
        Const es = 0.00000000001
        ' A1..A4 are the coefficients of (Xpt − x) + (Ypt − y(x))·(2A·x + B) expanded in x. That
        ' expression is zero exactly where the vector from the curve point to the target is
        ' perpendicular to the tangent (1, 2A·x + B). Example: A=1, B=0, C=0 and target (0, 2)
        ' give −2x³ + 3x, which has a root at x = √1.5 ≈ 1.2247.
        A1 = -2 * A ^ 2
        A2 = -3 * A * B
        A3 = (2 * A * Ypt) - (2 * A * C) - B ^ 2 - 1
        A4 = (B * Ypt) - (B * C) + Xpt

        'Distance from point to vulnerable angle 
        fxl = ((A1 * (xl ^ 3)) + (A2 * (xl ^ 2)) + (A3 * xl) + A4)

        'initializing the stop flag 
        Xmin = 0

        iterationcount = 0

        Do
            ' xr starts at 0, so the first error is 100 percent.
            xrold = xr
            'Interval halving 
            xr = (xl + xu) / 2
            fxr = A1 * (xr ^ 3) + A2 * (xr ^ 2) + A3 * xr + A4
            iterationcount = iterationcount + 1

            ' ea is set to 100 percent when xr is 0.
            If xr <> 0 Then
                ea = Math.Abs((xr - xrold) / xr) * 100
            Else
                ea = 100
            End If

            'Test for approach to negative and positive roots 
            test = fxl * fxr

            ' A negative product puts the root in [xl, xr] and a positive one in [xr, xu]. Only
            ' the lower end's function value is kept, because it is the one multiplied next. An
            ' exact zero forces ea to 0, so the stop test accepts xr as the root.
            If test < 0 Then
                xu = xr
            ElseIf test > 0 Then
                xl = xr
                fxl = fxr
            Else
                ea = 0
            End If

            'tests for stop flags 
            If ea < es Or iterationcount >= 10000 Then
                Xmin = 1
            End If
        Loop Until Xmin = 1

        ' The tangent slope is 2A·xr + B, so −1 over it is the normal's slope. Atan returns an
        ' angle in (−π/2, π/2), which fixes the normal line but not which way along it the angle
        ' points.
        Rad = Math.Atan(-1 / ((2 * A * xr) + B))

        ' The shift to [0, 2π) lets the quadrant test below split the angles at π.
        If Rad < 0 Then
            Rad = 2 * PI + Rad
        End If

        ' Quadrants 1 and 2 move the angle into [0, π), and quadrants 3 and 4 move it into [π,
        ' 2π). Example: Atan(−1/2.449) = −0.3876, adding 2π gives 5.8956, and a quadrant-1 target
        ' brings it down to 2.754.
        If QNum <= 2 And Rad > PI Then
            Rad = Rad - PI
        ElseIf QNum >= 3 And Rad < PI Then
            Rad = Rad + PI
        End If

        xx = Rad * 180 / PI

        Ycor = A * xr ^ 2 + B * xr + C
        ' This is the dot product of the curve-to-target vector with the unit normal (cos Rad, sin
        ' Rad). At a root the two are parallel, so the result is the target's distance, positive
        ' when the target lies in the chosen normal direction. Example: (−1.2247)(−0.9258) +
        ' 0.5(0.378) ≈ 1.323 = √1.75.
        Lgt = (Xpt - xr) * (Math.Cos(Rad)) + (Ypt - Ycor) * (Math.Sin(Rad))

    End Sub

    ''' <summary>
    ''' Uses the same bisection and angle rules as Rad_Bisect_Vn, and also returns through Xx the x
    ''' of the curve point found, from which its y is A·Xx² + B·Xx + C.
    ''' </summary>
    Sub Rad_Bisect_Hull(ByVal xl As Object, ByVal xu As Object,
                        ByVal A As Object, ByVal B As Object, ByVal C As Object, ByVal Xpt As Object, ByVal Ypt As Object,
                        ByVal QNum As Object, ByRef Lgt As Object, ByRef Rad As Object, ByRef Xx As Object)

        Dim fxl, fxu, fxr, xr, ea_ As Double
        Dim Xmin, iteration, iterationcount As Integer
        Dim xrold, ea, test As Double
        Dim A1, A2, A3, A4 As Double
        Dim Ycor As Double
        Const es = 0.00000000001
        A1 = -2 * A ^ 2
        A2 = -3 * A * B
        A3 = (2 * A * Ypt) - (2 * A * C) - B ^ 2 - 1
        A4 = (B * Ypt) - (B * C) + Xpt

        'Distance from point to vulnerable angle 
        fxl = ((A1 * (xl ^ 3)) + (A2 * (xl ^ 2)) + (A3 * xl) + A4)

        'initializing the stop flag 
        Xmin = 0

        iterationcount = 0

        Do
            xrold = xr
            'Interval halving 
            xr = (xl + xu) / 2
            fxr = A1 * (xr ^ 3) + A2 * (xr ^ 2) + A3 * xr + A4
            iterationcount = iterationcount + 1

            If xr <> 0 Then
                ea = Math.Abs((xr - xrold) / xr) * 100
            Else
                ea = 100
            End If

            'Test for approach to negative and positive roots 
            test = fxl * fxr

            If test < 0 Then
                xu = xr
            ElseIf test > 0 Then
                xl = xr
                fxl = fxr
            Else
                ea = 0
            End If

            'tests for stop flags 
            If ea < es Or iterationcount >= 10000 Then
                Xmin = 1
            End If
        Loop Until Xmin = 1

        Rad = Math.Atan(-1 / ((2 * A * xr) + B))

        If Rad < 0 Then
            Rad = 2 * PI + Rad
        End If

        If QNum <= 2 And Rad > PI Then
            Rad = Rad - PI
        ElseIf QNum >= 3 And Rad < PI Then
            Rad = Rad + PI
        End If

        Xx = xr
        Ycor = A * xr ^ 2 + B * xr + C
        Lgt = (Xpt - xr) * (Math.Cos(Rad)) + (Ypt - Ycor) * (Math.Sin(Rad))

    End Sub
#End Region

#Region "Functions"

    ''' <summary>
    ''' Returns 1 to 4 from the coordinate signs. Because the tests run in order, points on an axis
    ''' take the first match: the origin and the positive x and y axes give 1, the negative x axis
    ''' gives 2, and the negative y axis gives 3. A NaN coordinate fails every test and yields 0.
    ''' </summary>
    Private Function QutNum(ByVal Xpt As Object, ByVal Ypt As Object)

        Dim QuNum As Integer
        'Determining the quadrant of the targeted array 

        If Xpt >= 0 And Ypt >= 0 Then
            QuNum = 1
        ElseIf Xpt <= 0 And Ypt >= 0 Then
            QuNum = 2
        ElseIf Xpt <= 0 And Ypt <= 0 Then
            QuNum = 3
        ElseIf Xpt >= 0 And Ypt <= 0 Then
            QuNum = 4
        End If

        Return QuNum
    End Function

#Region "Quadrant Based Segment Number"

    ''' <summary>
    ''' Walks steps 1 to 10 of the RadPot tables for MNum and QuNum and returns the first step whose
    ''' segment, from point Steps to point Steps+1, lies across the target. A result of 0 means no
    ''' step qualified. Point data is read up to index 11.
    ''' </summary>
    Private Function Rad_SegNum_Qu1(ByVal MNum As Object, ByVal QuNum As Object, ByVal Xpt As Object, ByVal YPt As Object)
        Dim Aq, Bq, CurveOptio, CurveOption, Pot1, Pot2 As Double
        Dim MinAngle, MaxAngle, RadFraY, RadFraX As Double
        Dim XS As Integer
        Dim Steps, Coun As Integer
        Dim RadSeg As Integer
        RadFraY = 0
        RadFraX = 0
        RadSeg = 0
        Pot1 = 0
        Pot2 = 0
        Steps = 1

        Do

            Aq = RadPot.StreamA(MNum, QuNum, Steps)
            Bq = RadPot.StreamB(MNum, QuNum, Steps)
            ' Pot1 and Pot2 are the normal angles at the segment's two end points, both computed
            ' with this step's coefficients.
            Pot1 = Math.Atan(-1 / (2 * Aq * RadPot.StreamCoorX(MNum, QuNum, Steps) + Bq))
            Pot2 = Math.Atan(-1 / (2 * Aq * RadPot.StreamCoorX(MNum, QuNum, Steps + 1) + Bq))

            ' Adding π maps (−π/2, 0) onto (π/2, π), so all four angles lie in [0, π) and can be
            ' compared directly.
            If Pot1 < 0 Then
                Pot1 = PI + Pot1
            End If

            If Pot2 < 0 Then
                Pot2 = PI + Pot2
            End If

            ' RadFraY and RadFraX are the directions of the lines from the target to the segment's
            ' start and end points.
            RadFraY = Math.Atan((RadPot.StreamCoorY(MNum, QuNum, Steps) - YPt) / (RadPot.StreamCoorX(MNum, QuNum, Steps) - Xpt))
            RadFraX = Math.Atan((RadPot.StreamCoorY(MNum, QuNum, Steps + 1) - YPt) / (RadPot.StreamCoorX(MNum, QuNum, Steps + 1) - Xpt))

            If RadFraY < 0 Then
                RadFraY = PI + RadFraY
            End If

            If RadFraX < 0 Then
                RadFraX = PI + RadFraX
            End If

            ' The segment matches when the line to its start is at or below the start normal and
            ' the line to its end is at or above the end normal, placing the target in the wedge
            ' between the two normals.
            If RadFraY <= Pot1 And RadFraX >= Pot2 Then
                RadSeg = Steps
                Exit Do
            End If

            Steps = Steps + 1

        Loop Until Steps > 10

        Return RadSeg

    End Function

    ''' <summary>
    ''' Runs the same scan and [0, π) folding as Rad_SegNum_Qu1, but with the enclosing test
    ''' mirrored.
    ''' </summary>
    Private Function Rad_SegNum_Qu2(ByVal MNum As Object, ByVal QuNum As Object, ByVal Xpt As Object, ByVal YPt As Object)
        Dim Aq, Bq, Pot1, Pot2 As Double
        Dim RadFraY, RadFraX As Double
        Dim Steps As Integer
        Dim RadSeg As Integer
        RadFraY = 0
        RadFraX = 0
        RadSeg = 0
        Pot1 = 0
        Pot2 = 0
        Steps = 1

        Do


            Aq = RadPot.StreamA(MNum, QuNum, Steps)
            Bq = RadPot.StreamB(MNum, QuNum, Steps)
            Pot1 = Math.Atan(-1 / (2 * Aq * RadPot.StreamCoorX(MNum, QuNum, Steps) + Bq))
            Pot2 = Math.Atan(-1 / (2 * Aq * RadPot.StreamCoorX(MNum, QuNum, Steps + 1) + Bq))

            If Pot1 < 0 Then
                Pot1 = PI + Pot1
            End If

            If Pot2 < 0 Then
                Pot2 = PI + Pot2
            End If

            RadFraY = Math.Atan((RadPot.StreamCoorY(MNum, QuNum, Steps) - YPt) / (RadPot.StreamCoorX(MNum, QuNum, Steps) - Xpt))
            RadFraX = Math.Atan((RadPot.StreamCoorY(MNum, QuNum, Steps + 1) - YPt) / (RadPot.StreamCoorX(MNum, QuNum, Steps + 1) - Xpt))

            If RadFraY < 0 Then
                RadFraY = PI + RadFraY
            End If
            If RadFraX < 0 Then
                RadFraX = PI + RadFraX
            End If

            ' Mirrored test: the line to the start must be at or above the start normal, and the
            ' line to the end at or below the end normal.
            If RadFraY >= Pot1 And RadFraX <= Pot2 Then
                RadSeg = Steps
                Exit Do
            End If

            Steps = Steps + 1

        Loop Until Steps > 10

        Return RadSeg

    End Function

    ''' <summary>
    ''' Runs the same scan, but folds angles into (−π, 0] and keeps Rad_SegNum_Qu1's ordering in the
    ''' test.
    ''' </summary>
    Private Function Rad_SegNum_Qu3(ByVal MNum As Object, ByVal QuNum As Object, ByVal Xpt As Object, ByVal YPt As Object)
        Dim Ars, Brs, CurveOptio, CurveOption, Pot1, Pot2 As Double
        Dim MinAngle, MaxAngle, RadFraY, RadFraX As Double
        Dim XS As Integer
        Dim Steps, Coun As Integer
        Dim RadSeg As Integer
        RadFraY = 0
        RadFraX = 0
        RadSeg = 0
        Pot1 = 0
        Pot2 = 0
        Steps = 1

        Do

            Ars = RadPot.StreamA(MNum, QuNum, Steps)
            Brs = RadPot.StreamB(MNum, QuNum, Steps)
            Pot1 = Math.Atan(-1 / (2 * Ars * RadPot.StreamCoorX(MNum, QuNum, Steps) + Brs))
            Pot2 = Math.Atan(-1 / (2 * Ars * RadPot.StreamCoorX(MNum, QuNum, Steps + 1) + Brs))

            ' Subtracting π turns Atan's (0, π/2) into (−π, −π/2), so all four angles share the
            ' lower half-turn.
            If Pot1 > 0 Then
                Pot1 = Pot1 - PI
            End If

            If Pot2 > 0 Then
                Pot2 = Pot2 - PI
            End If

            RadFraY = Math.Atan((RadPot.StreamCoorY(MNum, QuNum, Steps) - YPt) / (RadPot.StreamCoorX(MNum, QuNum, Steps) - Xpt))
            RadFraX = Math.Atan((RadPot.StreamCoorY(MNum, QuNum, Steps + 1) - YPt) / (RadPot.StreamCoorX(MNum, QuNum, Steps + 1) - Xpt))

            If RadFraY > 0 Then
                RadFraY = RadFraY - PI
            End If

            If RadFraX > 0 Then
                RadFraX = RadFraX - PI
            End If

            If RadFraY <= Pot1 And RadFraX >= Pot2 Then
                RadSeg = Steps
                Exit Do
            End If

            Steps = Steps + 1

        Loop Until Steps > 10

        Return RadSeg

    End Function

    ''' <summary>
    ''' Combines the lower half-turn folding of Rad_SegNum_Qu3 with the mirrored test of
    ''' Rad_SegNum_Qu2. It returns 0 when none of the ten steps matches.
    ''' </summary>
    Private Function Rad_SegNum_Qu4(ByVal MNum As Object, ByVal QuNum As Object, ByVal Xpt As Object, ByVal YPt As Object)
        Dim Aq, Bq, CurveOptio, CurveOption, Pot1, Pot2 As Double
        Dim MinAngle, MaxAngle, RadFraY, RadFraX As Double
        Dim Steps, Coun As Integer
        Dim RadSeg As Integer
        RadFraY = 0
        RadFraX = 0
        RadSeg = 0
        Pot1 = 0
        Pot2 = 0
        Steps = 1

        Do
            Aq = RadPot.StreamA(MNum, QuNum, Steps)
            Bq = RadPot.StreamB(MNum, QuNum, Steps)
            Pot1 = Math.Atan(-1 / (2 * Aq * RadPot.StreamCoorX(MNum, QuNum, Steps) + Bq))
            Pot2 = Math.Atan(-1 / (2 * Aq * RadPot.StreamCoorX(MNum, QuNum, Steps + 1) + Bq))

            If Pot1 > 0 Then
                Pot1 = Pot1 - PI
            End If

            If Pot2 > 0 Then
                Pot2 = Pot2 - PI
            End If

            RadFraY = Math.Atan((RadPot.StreamCoorY(MNum, QuNum, Steps) - YPt) / (RadPot.StreamCoorX(MNum, QuNum, Steps) - Xpt))
            RadFraX = Math.Atan((RadPot.StreamCoorY(MNum, QuNum, Steps + 1) - YPt) / (RadPot.StreamCoorX(MNum, QuNum, Steps + 1) - Xpt))

            If RadFraY > 0 Then
                RadFraY = RadFraY - PI
            End If

            If RadFraX > 0 Then
                RadFraX = RadFraX - PI
            End If

            If RadFraY >= Pot1 And RadFraX <= Pot2 Then
                RadSeg = Steps
                Exit Do
            End If

            Steps = Steps + 1

        Loop Until Steps > 10

        Return RadSeg

    End Function

#End Region

#End Region

#End Region

End Class
