' Builds the slot outline and streamlines of one filter plane, indexed by MNum, and stores
' everything in RadPot. Rad_PlaneSlope takes the slot's X extents from the XQ/ZQ points and
' derives its corner angles, normals, diagonal lengths and altitudes. Rad_PlaneSource cuts each
' upper diagonal into 9 segments and adds each source point's VNDS vector onto the segment its
' angle falls in. Rad_StreamLine bends those segment points into streamline points and fits a
' chain of quadratics through them. Each step reads what the previous one wrote, so they must run
' in this order.
Option Strict Off
Option Explicit On

Imports Forms = System.Windows.Forms
Imports System
Imports System.Math
Imports System.Numerics
Imports System.Drawing
Imports System.Runtime.InteropServices.Marshal
Imports System.Threading.Thread
Imports System.Windows.Forms
Imports Diffraction_Simulation.Module1

Partial Public Class Main_Form
	Inherits System.Windows.Forms.Form

#Region "Obtain meridianal and sagittal arc lengths"
	Public Sub Rad_PlaneSlope(ByVal MNum As Object)

		Dim XV, ZV, ASLP(4), MXmax, MXmin, X45 As Double
		Dim I45 As Integer

		ZV = MBrdth / 2
		MXmin = 0
		MXmax = 0

		' Among points with ZQ = 0, MXmin ends as the largest positive XQ and MXmax as the most
		' negative. Both start at 0, so a side with no points stays at 0.
		For X45 = 1 To XQ(0)

			If (ZQ(X45) = 0) Then
				If (XQ(X45) > MXmin) Then
					MXmin = XQ(X45)
				End If

				If (XQ(X45) < MXmax) Then
					MXmax = XQ(X45)
				End If
			End If
		Next
		MXmin *= MLength
		MXmax *= MLength
		RadPot.PlaneXLgt(MNum, 1) = MXmin
		RadPot.PlaneXLgt(MNum, 2) = MXmax
		RadPot.PlaneYLgt(MNum, 1) = ZV
		RadPot.PlaneYLgt(MNum, 2) = -ZV
		' Angles run from the origin to the corners (-MXmin, ±ZV) and (-MXmax, ±ZV), and each
		' normal is turned a quarter turn from its corner angle.
		RadPot.PlaneTang(MNum, 1) = Math.Atan2(ZV, -MXmin)
		RadPot.PlaneNor(MNum, 1) = RadPot.PlaneTang(MNum, 1) - PI / 2
		RadPot.PlaneTang(MNum, 2) = Math.Atan2(ZV, -MXmax)
		RadPot.PlaneNor(MNum, 2) = RadPot.PlaneTang(MNum, 2) + PI / 2
		RadPot.PlaneTang(MNum, 3) = Math.Atan2(-ZV, -MXmax)
		RadPot.PlaneNor(MNum, 3) = RadPot.PlaneTang(MNum, 3) - PI / 2
		RadPot.PlaneTang(MNum, 4) = Math.Atan2(-ZV, -MXmin)
		RadPot.PlaneNor(MNum, 4) = RadPot.PlaneTang(MNum, 4) + PI / 2

		For I45 = 1 To 4

			' This equals |ZV / sin θ|, the origin-to-corner distance. With MXmin = 3 and ZV = 4,
			' θ = atan2(4, -3) and the arc length is 5.
			RadPot.PlaneArcL(MNum, I45) = Math.Abs(ZV / Math.Tan(RadPot.PlaneTang(MNum, I45)) * Math.Pow((1.0# + Math.Pow(Math.Tan(RadPot.PlaneTang(MNum, I45)), 2.0#)), 0.5#))

			' Corners 3 and 4 have negative sines, so the sign flip keeps all four distances
			' positive. Each is the altitude ZV·|MX|/length, which is 4·3/5 = 2.4 in the example
			' above.
			If (I45 <= 2) Then
				RadPot.PlaneDst(MNum, I45) = ZV * Math.Sin(RadPot.PlaneNor(MNum, I45))
			Else
				RadPot.PlaneDst(MNum, I45) = -1.0# * ZV * Math.Sin(RadPot.PlaneNor(MNum, I45))
			End If
		Next I45

	End Sub
#End Region

#Region "Obtain Streamline coordinates for all wavelengths"
	''' <summary>
	''' Needs the PlaneSegCoor and PlaneSegFor arrays from Rad_PlaneSource and PlaneYLgt from
	''' Rad_PlaneSlope. It writes 11 points for each of four quarters and 10 quadratic pieces per
	''' quarter.
	''' </summary>
	Public Sub Rad_StreamLine(ByVal MNum As Object)

		Dim XCor(2, 11), ZCor(2, 11) As Double
		Dim XYP, YXP, XYC, YXC, MTMP1, MTMP2, AROCTQ, ZROCTQ, TMPOFF As Double
		Dim I23, I24, I17, I18, I19, K1, K2, OCTQ As Integer

		For I23 = 1 To 2

			XCor(I23, 1) = RadPot.PlaneSegCoorX(MNum, I23, 1)
			ZCor(I23, 1) = RadPot.PlaneSegCoorY(MNum, I23, 1)
			RadPot.StreamCoorX(MNum, I23, 1) = XCor(I23, 1)
			RadPot.StreamCoorY(MNum, I23, 1) = ZCor(I23, 1)

			For I24 = 2 To 10

				' Each next point is where a line through the previous point, perpendicular to the
				' slot's summed direction, meets the ray from the origin through the segment
				' point. Zero vectors fall back to slopes of -1 and 1; the slope across the slot
				' is mirrored for the second half, which lies on the negative x side.
				If (RadPot.PlaneSegForX(MNum, I23, I24 - 1) = 0.0# And RadPot.PlaneSegForY(MNum, I23, I24 - 1) = 0.0#) Then
					MTMP1 = If(I23 = 1, -1.0#, 1.0#)
				Else
					MTMP1 = -1.0# * RadPot.PlaneSegForX(MNum, I23, I24 - 1) / RadPot.PlaneSegForY(MNum, I23, I24 - 1)
				End If
				YXP = ZCor(I23, I24 - 1) - MTMP1 * XCor(I23, I24 - 1)
				If (RadPot.PlaneSegCoorY(MNum, I23, I24) = 0.0# And RadPot.PlaneSegCoorX(MNum, I23, I24) = 0.0#) Then
					MTMP2 = 1.0#
				Else
					MTMP2 = RadPot.PlaneSegCoorY(MNum, I23, I24) / RadPot.PlaneSegCoorX(MNum, I23, I24)
				End If
				XCor(I23, I24) = YXP / (MTMP2 - MTMP1)
				ZCor(I23, I24) = MTMP2 * XCor(I23, I24)
				RadPot.StreamCoorX(MNum, I23, I24) = XCor(I23, I24)
				RadPot.StreamCoorY(MNum, I23, I24) = ZCor(I23, I24)
			Next

			' The eleventh point uses the ray through segment point 9 mirrored below the axis, and
			' the force slope is mirrored the same way. This closes the curve across the X axis.
			If (RadPot.PlaneSegForX(MNum, I23, 9) = 0.0# And RadPot.PlaneSegForY(MNum, I23, 9) = 0.0#) Then
				MTMP1 = If(I23 = 1, 1.0#, -1.0#)
			Else
				MTMP1 = -1.0# * RadPot.PlaneSegForX(MNum, I23, 9) / (-1.0# * RadPot.PlaneSegForY(MNum, I23, 9))
			End If

			YXP = ZCor(I23, 10) - MTMP1 * XCor(I23, 10)

			If (RadPot.PlaneSegCoorY(MNum, I23, 9) = 0.0# And RadPot.PlaneSegCoorX(MNum, I23, 9) = 0.0#) Then
				MTMP2 = -1.0#
			Else
				MTMP2 = -1.0# * RadPot.PlaneSegCoorY(MNum, I23, 9) / RadPot.PlaneSegCoorX(MNum, I23, 9)
			End If

			XCor(I23, 11) = YXP / (MTMP2 - MTMP1)
			ZCor(I23, 11) = MTMP2 * XCor(I23, 11)
			RadPot.StreamCoorX(MNum, I23, 11) = XCor(I23, 11)
			RadPot.StreamCoorY(MNum, I23, 11) = ZCor(I23, 11)

			' A second pass negates Z to build the mirror quarter. Half 1 maps to quarters 1 and
			' 4, and half 2 to quarters 2 and 3. StreamCoor has already stored the unnegated
			' points at this stage.
			For K1 = 1 To 2
				If (K1 = 2) Then
					OCTQ = 5 - I23
					For K2 = 1 To 11
						ZCor(I23, K2) = ZCor(I23, K2) * -1.0#
					Next K2
				Else
					OCTQ = I23
				End If

				RadPot.StreamA(MNum, OCTQ, 1) = 0.0#
				RadPot.StreamC(MNum, OCTQ, 1) = RadPot.PlaneYLgt(MNum, K1)
				' The first piece is a straight line (A = 0) from (0, ±ZV) to point 2.
				RadPot.StreamB(MNum, OCTQ, 1) = (ZCor(I23, 2) - RadPot.StreamC(MNum, OCTQ, 1)) / XCor(I23, 2)

				For I17 = 2 To 10
					YXC = 2.0# * RadPot.StreamA(MNum, OCTQ, I17 - 1) * XCor(I23, I17) + RadPot.StreamB(MNum, OCTQ, I17 - 1)
					' Each piece z = A·x² + B·x + C passes through point I17 with slope YXC, the
					' previous piece's derivative there, and also through point I17+1. The
					' denominator is (x₁₇₊₁ − x₁₇)², so coinciding x values divide by zero.
					RadPot.StreamA(MNum, OCTQ, I17) = (ZCor(I23, I17 + 1) - ZCor(I23, I17) + YXC * XCor(I23, I17) - YXC * XCor(I23, I17 + 1)) / (Math.Pow(XCor(I23, I17 + 1), 2.0#) - 2.0# * XCor(I23, I17) * XCor(I23, I17 + 1) + Math.Pow(XCor(I23, I17), 2.0#))
					RadPot.StreamB(MNum, OCTQ, I17) = YXC - 2.0# * RadPot.StreamA(MNum, OCTQ, I17) * XCor(I23, I17)
					RadPot.StreamC(MNum, OCTQ, I17) = ZCor(I23, I17) + RadPot.StreamA(MNum, OCTQ, I17) * Math.Pow(XCor(I23, I17), 2.0#) - YXC * XCor(I23, I17)
				Next

			Next K1
		Next I23

		' Quarters 3 and 4 copy halves 2 and 1 with Y negated, matching the OCTQ numbering used
		' above.
		For I18 = 1 To 2
			For I19 = 1 To 11
				RadPot.StreamCoorX(MNum, I18 + 2, I19) = RadPot.StreamCoorX(MNum, 3 - I18, I19)
				RadPot.StreamCoorY(MNum, I18 + 2, I19) = RadPot.StreamCoorY(MNum, 3 - I18, I19) * -1.0#
			Next I19
		Next I18

	End Sub
#End Region

#Region "Obtain Source Plane coordiantes projected onto the surfaces of the Filter Plane"
	Public Sub Rad_PlaneSource(ByRef MNUM As Object)

		Dim NPQ(), NS(), MK456, MKMAX, MKMIN, MCOR, C1, K44, MQ() As Double
		Dim K45, K46 As Integer

		ReDim MQ(XP(0))
		ReDim NPQ(XP(0))
		ReDim NS(XP(0))

		RadPot.PitchX = 0.0#
		RadPot.PitchZ = 0.0#
		RadPot.RollY = 0.0#
		RadPot.RollZ = 0.0#
		RadPot.YawX = 0.0#
		RadPot.YawY = 0.0#

		Dim ZMQ As Double = 0.0#
		Dim ZR2 As Double = 0.0#
		Dim ZFX As Double = 0.0#
		Dim ZGY As Double = 0.0#
		Dim ZOX As Double = 0.0#
		Dim ZPY As Double = 0.0#

		'Obtaining all of the prelimary sum of the characterized vectors
		For K44 = 1 To XP(0)

			' Points below the X axis are folded upward: MQ uses |YP|, and NS flips the sign of
			' the second vector component.
			MQ(K44) = Math.Atan2(Math.Abs(YP(K44)), XP(K44))
			NPQ(K44) = VNDS(1, K44)
			NS(K44) = If(YP(K44) < 0, -VNDS(2, K44), VNDS(2, K44))
			ZMQ = ZMQ + ZP(K44) * VNDS(1, K44)
			ZR2 = ZR2 + XP(K44) * VNDS(3, K44)
			ZFX = ZFX + ZP(K44) * VNDS(2, K44)
			ZGY = ZGY + YP(K44) * VNDS(3, K44)
			ZOX = ZOX + YP(K44) * VNDS(1, K44)
			ZPY = ZPY + XP(K44) * VNDS(2, K44)

		Next K44

		'Determining the weighted percentages of each characterized vector
		RadPot.PitchX = Math.Abs(ZMQ) / (Math.Abs(ZMQ) + Math.Abs(ZR2))
		' Each pair becomes fractions that sum to 1. If both sums in a pair are zero, the division
		' yields NaN.
		RadPot.PitchZ = Math.Abs(ZR2) / (Math.Abs(ZMQ) + Math.Abs(ZR2))
		RadPot.RollY = Math.Abs(ZFX) / (Math.Abs(ZFX) + Math.Abs(ZGY))
		RadPot.RollZ = Math.Abs(ZGY) / (Math.Abs(ZFX) + Math.Abs(ZGY))
		RadPot.YawX = Math.Abs(ZOX) / (Math.Abs(ZOX) + Math.Abs(ZPY))
		RadPot.YawY = Math.Abs(ZPY) / (Math.Abs(ZOX) + Math.Abs(ZPY))

		For K45 = 1 To 2

			' Nine segments give ten points per half. Continuing the example, the segment length
			' is 5/9, MK456 = 1/3 and MKMAX = -4/9, so the points step from (0, 4) to (3, 0). Half
			' 2 uses a negative step and walks toward -X.
			RadPot.PlaneSegLgt(MNUM, K45) = RadPot.PlaneArcL(MNUM, K45) / 9.0#

			If (K45 = 1) Then
				MK456 = (RadPot.PlaneSegLgt(MNUM, K45) ^ 2.0# / (1.0# + (Math.Tan(RadPot.PlaneTang(MNUM, K45)) ^ 2.0#))) ^ 0.5#
			Else
				MK456 = -1.0# * (RadPot.PlaneSegLgt(MNUM, K45) ^ 2.0# / (1.0# + (Math.Tan(RadPot.PlaneTang(MNUM, K45)) ^ 2.0#))) ^ 0.5#
			End If

			MKMAX = MK456 * Math.Tan(RadPot.PlaneTang(MNUM, K45))

			For K46 = 1 To 10
				RadPot.PlaneSegCoorX(MNUM, K45, K46) = MK456 * (K46 - 1)
				RadPot.PlaneSegCoorY(MNUM, K45, K46) = RadPot.PlaneYLgt(MNUM, 1) + MKMAX * (K46 - 1)
			Next K46
		Next K45

		'Modifying the projected coordiantes onto the Filter Plane according to the percentage of each Characterized Vector
		MKMIN = (RadPot.PlaneDst(MNUM, 1) * Math.Tan(PI / 2 - RadPot.PlaneNor(MNUM, 1)))
		' Converts a point's angle into a distance along the diagonal, then into a 1-based segment
		' number. In the example, MKMIN = 3.2, MQ = 0 gives 5/(5/9) = 9, and MQ = π/2 gives 0.
		MKMAX = (RadPot.PlaneDst(MNUM, 2) * Math.Tan(RadPot.PlaneNor(MNUM, 2) - PI / 2))

		For C1 = 1 To XP(0)

			' Points below the X axis are mirrored onto the upper half, normals too, so MQ lies in [0, π].
			If (MQ(C1) <= PI / 2) Then
				MCOR = ((MKMIN + RadPot.PlaneDst(MNUM, 1) * Math.Tan(RadPot.PlaneNor(MNUM, 1) - MQ(C1))) / RadPot.PlaneSegLgt(MNUM, 1))
				MCOR = CInt(Math.Ceiling(MCOR))
				' The vectors are added onto whatever PlaneSegForX/Y already hold, so these arrays
				' are expected to start at zero.
				RadPot.PlaneSegForX(MNUM, 1, MCOR) = RadPot.PlaneSegForX(MNUM, 1, MCOR) + NPQ(C1)
				RadPot.PlaneSegForY(MNUM, 1, MCOR) = RadPot.PlaneSegForY(MNUM, 1, MCOR) + NS(C1)
			Else
				MCOR = ((MKMAX + RadPot.PlaneDst(MNUM, 2) * Math.Tan(MQ(C1) - RadPot.PlaneNor(MNUM, 2))) / RadPot.PlaneSegLgt(MNUM, 2))
				MCOR = CInt(Math.Ceiling(MCOR))
				RadPot.PlaneSegForX(MNUM, 2, MCOR) = RadPot.PlaneSegForX(MNUM, 2, MCOR) + NPQ(C1)
				RadPot.PlaneSegForY(MNUM, 2, MCOR) = RadPot.PlaneSegForY(MNUM, 2, MCOR) + NS(C1)
			End If

		Next C1

	End Sub
#End Region

End Class
