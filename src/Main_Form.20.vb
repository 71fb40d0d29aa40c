' Part of Main_Form that derives check and damping quantities from wave-body results that are
' already stored, and writes them into arrays keyed by ModelCal and RunCal. DRIFT expands two
' angular distributions in Fourier harmonics for each heading and combines neighbouring harmonics
' into three quantities per set. CHECK compares integrals of ZHR with BPRES as a percentage error
' and copies per-heading values. The two Mori routines apply linearised drag to the panels with
' VNDS(3, ·) > 0 and use Drag_Coff for CD and for the depth ZZ. Drag_Coff only raises ZZ, so each
' caller passes a fresh zero.
Option Strict Off
Option Explicit On

Imports System.Numerics
Partial Public Class Main_Form
	Inherits Form


#Region "Common Arrays & Variables"

	' Indepdent Variables
#End Region

#Region "Subroutines & Functions"

	''' <summary>
	''' Runs the same reduction twice for every heading, first on ZDKOCH into VV0/VH1/VH and then on
	''' ZFKOCH into VV2/VH2/VV1. The work is always done, but results are stored only when IPRINT is
	''' nonzero.
	''' </summary>
	Sub DRIFT(ByVal AK, ByVal IPRINT)
		'-------------------------------------------------------------------------
		' Check 2 to Cal. Drift Forces
		'-------------------------------------------------------------------------
		Const IU As Integer = 121
		' Highest harmonic kept; the pair sums below reach index MX through J + 1.
		Const MX As Integer = 15
		Dim FN(IU) As Complex
		Dim FN2(IU) As Complex
		Dim F1(MX, NBETA), F2(MX, NBETA) As Complex
		Dim VV0(NBETA), VH1(NBETA), VV2(NBETA), VH2(NBETA), VH(NBETA), VV1(NBETA) As Double
		Dim I, J, L, K As Integer
		Dim NZ As Integer
		Dim B As Double
		Dim A0, A3, DB, BT, DTH As Double
		Dim P11, P12, T11, T12, T21, T31 As Double
		Dim THETA As Double
		Dim YTHA As Double

		' NZ samples span PI2, so FN and FN2 (sized IU) need NZ <= 121, i.e. NTH <= 60; NTH = 30
		' gives NZ = 61 and DTH = PI2 / 60.
		NZ = CInt(2 * NTH + 1)
		DTH = PI2 / (NZ - 1)
		For I = 1 To NBETA
			A0 = Math.Cos(BETA(I))
			A3 = Math.Sin(BETA(I))
			B = PI + BETA(I)
			' F1(J, I) and F2(J, I) hold the cosine and sine coefficients of order J, each an
			' integral over the NZ samples divided by PI.
			For J = 0 To MX
				For K = 1 To NZ
					THETA = DTH * (K - 1)
					FN(K) = ZDKOCH(K, I) * Math.Cos(J * THETA) / PI
					FN2(K) = ZDKOCH(K, I) * Math.Sin(J * THETA) / PI
				Next K
				Call ZSIMP(DTH, NZ, FN, F1(J, I))
				Call ZSIMP(DTH, NZ, FN2, F2(J, I))
			Next J
			' The order-0 term is halved, as in a Fourier series; its cross terms with order 1
			' seed the sums before the loop adds orders 1 to MX.
			P11 = Complex.Abs(F1(0, I)) ^ 2 / 2
			T11 = (F1(0, I) * Complex.Conjugate(F1(1, I))).Real
			T12 = (F1(0, I) * Complex.Conjugate(F2(1, I))).Real
			T21 = (F2(1, I) * Complex.Conjugate(F1(1, I))).Imaginary
			T31 = (F2(1, I) * Math.Cos(B) - F1(1, I) * Math.Sin(B)).Real
			For J = 1 To MX - 1
				L = J + 1
				P11 = P11 + Complex.Abs(F1(J, I)) ^ 2 + Complex.Abs(F2(J, I)) ^ 2
				T11 = T11 + (F1(J, I) * Complex.Conjugate(F1(J + 1, I))).Real
				T11 = T11 + (F2(J, I) * Complex.Conjugate(F2(J + 1, I))).Real
				T12 = T12 + (F1(J, I) * Complex.Conjugate(F2(J + 1, I))).Real
				T12 = T12 - (F2(J, I) * Complex.Conjugate(F1(J + 1, I))).Real
				' L = J + 1 weights the order of the upper harmonic; the seed term above is the L
				' = 1 case.
				T21 = T21 + L * (F2(J + 1, I) * Complex.Conjugate(F1(J + 1, I))).Imaginary
				T31 = T31 + L * (F2(J + 1, I) * Math.Cos(L * B) - F1(J + 1, I) * Math.Sin(L * B)).Real
			Next J
			' AK divides YTHA, so AK = 0 makes the third quantity non-finite.
			DB = AK / 8
			BT = 0.25
			YTHA = 1 / 2 / AK
			VV0(I) = -DB * (P11 * A0 + T11)
			VH1(I) = -DB * (P11 * A3 + T12)
			VH(I) = BT * T21 + YTHA * T31
		Next I
		For I = 1 To NBETA
			A0 = Math.Cos(BETA(I))
			A3 = Math.Sin(BETA(I))
			B = PI + BETA(I)
			For J = 0 To MX
				For K = 1 To NZ
					THETA = DTH * (K - 1)
					FN(K) = ZFKOCH(K, I) * Math.Cos(J * THETA) / PI
					FN2(K) = ZFKOCH(K, I) * Math.Sin(J * THETA) / PI
				Next K
				Call ZSIMP(DTH, NZ, FN, F1(J, I))
				Call ZSIMP(DTH, NZ, FN2, F2(J, I))
			Next J
			P12 = Complex.Abs(F1(0, I)) ^ 2 / 2
			T11 = (F1(0, I) * Complex.Conjugate(F1(1, I))).Real
			T12 = (F1(0, I) * Complex.Conjugate(F2(1, I))).Real
			T21 = (F2(1, I) * Complex.Conjugate(F1(1, I))).Imaginary
			T31 = (F2(1, I) * Math.Cos(B) - F1(1, I) * Math.Sin(B)).Real

			For J = 1 To MX - 1
				L = J + 1
				P12 = P12 + Complex.Abs(F1(J, I)) ^ 2 + Complex.Abs(F2(J, I)) ^ 2
				T11 = T11 + (F1(J, I) * Complex.Conjugate(F1(J + 1, I))).Real
				T11 = T11 + (F2(J, I) * Complex.Conjugate(F2(J + 1, I))).Real
				T12 = T12 + (F1(J, I) * Complex.Conjugate(F2(J + 1, I))).Real
				T12 = T12 - (F2(J, I) * Complex.Conjugate(F1(J + 1, I))).Real
				T21 = T21 + L * (F2(J + 1, I) * Complex.Conjugate(F1(J + 1, I))).Imaginary
				T31 = T31 + L * (F2(J + 1, I) * Math.Cos(L * B) - F1(J + 1, I) * Math.Sin(L * B)).Real
			Next J
			DB = AK / 8
			BT = 0.25
			YTHA = 1 / 2 / AK
			VV2(I) = -DB * (P12 * A0 + T11)
			VH2(I) = -DB * (P12 * A3 + T12)
			VV1(I) = BT * T21 + YTHA * T31
		Next I

		If IPRINT = 0 Then
			Exit Sub
		End If

		' Column 3 of each set holds the BT/YTHA combination, and columns 1 and 2 hold the two
		' -AK/8 scaled sums.
		For I = 1 To NBETA
			Drift_Fix(ModelCal, RunCal, I, 1) = VV0(I)
			Drift_Fix(ModelCal, RunCal, I, 2) = VH1(I)
			Drift_Fix(ModelCal, RunCal, I, 3) = VH(I)
			Drift_Free(ModelCal, RunCal, I, 1) = VV2(I)
			Drift_Free(ModelCal, RunCal, I, 2) = VH2(I)
			Drift_Free(ModelCal, RunCal, I, 3) = VV1(I)
		Next I
	End Sub

	''' <summary>
	''' XY is filled only for the pairs 1/5, 2/4 and the diagonals 3 and 6, and only those entries
	''' are compared with BPRES.
	''' </summary>
	Sub CHECK(ByVal AK, ByVal NE, ByVal IPRINT)
		'-------------------------------------------------------------------------
		' Check 1 for Diffraction Forces
		'-------------------------------------------------------------------------
		Const IC As Integer = 61
		Const MX As Integer = 66
		Dim XY(6, 6) As Double
		Dim CNO(IC) As Double
		Dim DX As Double
		Dim AVECL, VECL1, VECL2, STAN2, PRAT As Double
		Dim NI, MI, NJ, NX, LX, NF As Integer
		Dim HOSO As Double
		Dim ainux As Complex
		Dim pinux As Complex

		If IPRINT = 0 Then
			Exit Sub
		End If

		' Integration Initial Parameters
		DX = PI05 / NTH
		' NX points over PI05 with step PI05 / NTH; CNO (sized IC) needs NX <= 61.
		NX = NTH + 1
		For NI = 1 To 5 Step 4
			For NJ = 1 To 5 Step 4
				For MI = 1 To NX
					CNO(MI) = 2 * (ZHR(NI, MI) * Complex.Conjugate(ZHR(NJ, MI))).Real
				Next MI
				Call SIMP(DX, NX, CNO, AVECL)
				' Each integral of 2·Re(ZHR(NI)·conj(ZHR(NJ))) is scaled by AK / PI2 and RNON.
				XY(NI, NJ) = AK / PI2 * AVECL * RNON
			Next NJ
		Next NI
		For NI = 2 To 4 Step 2
			For NJ = 2 To 4 Step 2
				For MI = 1 To NX
					CNO(MI) = 2 * (ZHR(NI, MI) * Complex.Conjugate(ZHR(NJ, MI))).Real
				Next MI
				Call SIMP(DX, NX, CNO, AVECL)
				XY(NI, NJ) = AK / PI2 * AVECL * RNON
			Next NJ
		Next NI
		For MI = 3 To 6 Step 3
			For LX = 1 To NX
				CNO(LX) = 2 * Complex.Abs(ZHR(MI, LX)) ^ 2
			Next LX
			Call SIMP(DX, NX, CNO, AVECL)
			XY(MI, MI) = AK / PI2 * AVECL * RNON
		Next MI
		HOSO = Math.Sqrt(AK)
		For NI = 1 To 5 Step 4
			For NJ = 1 To 5 Step 4
				VECL1 = BPRES(NI, NJ)
				VECL2 = XY(NI, NJ)
				' Difference as a percentage of the mean of the two values: BPRES 1.0 and XY 0.9
				' give 0.1 / 1.9 × 200 ≈ 10.5. Values summing to zero give a non-finite result.
				STAN2 = Math.Abs(VECL1 - VECL2) / Math.Abs(VECL1 + VECL2) * 200
				Chk_Pres(ModelCal, RunCal, NI, NJ) = VECL1
				Chk_Ener(ModelCal, RunCal, NI, NJ) = VECL2
				Chk_Err(ModelCal, RunCal, NI, NJ) = STAN2
			Next NJ
		Next NI
		For NI = 2 To 4 Step 2
			For NJ = 2 To 4 Step 2
				VECL1 = BPRES(NI, NJ)
				VECL2 = XY(NI, NJ)
				STAN2 = Math.Abs(VECL1 - VECL2) / Math.Abs(VECL1 + VECL2) * 200
				Chk_Pres(ModelCal, RunCal, NI, NJ) = VECL1
				Chk_Ener(ModelCal, RunCal, NI, NJ) = VECL2
				Chk_Err(ModelCal, RunCal, NI, NJ) = STAN2
			Next NJ
		Next NI
		For NI = 3 To 6 Step 3
			VECL1 = BPRES(NI, NI)
			VECL2 = XY(NI, NI)
			STAN2 = Math.Abs(VECL1 - VECL2) / Math.Abs(VECL1 + VECL2) * 200
			Chk_Pres(ModelCal, RunCal, NI, NI) = VECL1
			Chk_Ener(ModelCal, RunCal, NI, NI) = VECL2
			Chk_Err(ModelCal, RunCal, NI, NI) = STAN2
		Next NI

		For NF = 1 To NBETA
			For MI = 1 To 6
				PRAT = BETA(NF) * 180 / PI
				' ZHR columns past NX hold per-heading values, so heading NF reads column NF + NX.
				ainux = ZHR(MI, NF + NX)
				pinux = ZRKOCH(MI, NF)

				HNR_Radia(ModelCal, RunCal, NF, MI) = ainux
				HNR_WExi(ModelCal, RunCal, NF, MI) = pinux
			Next MI

		Next NF
	End Sub

	''' <summary>
	''' For each of the six modes N2, builds a complex panel velocity weighted by ArrUnitEner, then
	''' sums linearised drag into a damping term and a force term stored under Wnum, ModelCal, Bn2
	''' and N2.
	''' </summary>
	Sub Mori_AbsVel_Interaction(ByVal WL, ByVal AddMass, ByVal Bn2, ByVal Wnum)
		'-------------------------------------------------------------------------
		' Mori Absolute Velocity Interactions
		'-------------------------------------------------------------------------
		Dim SIG2, DWTF As Double
		Dim CD As Double = 0
		Dim ZZ As Double
		Dim WDAMP As Double = 0
		Dim XL2, SDLESS As Double
		Dim SECWK As Double
		Dim FLD As Complex
		Dim ZVAL As Complex
		Dim ES() As Double
		Dim ZS() As Complex
		Dim ZKE As Double
		Dim TEMP1 As Double
		Dim MODDENS As Double = 0
		Dim N2, IP, IQ, LX As Integer
		Dim J, LX_CALC As Double

		' Wave number in units of model length; WL is divided by MLength first.
		XL2 = 2 * Math.PI / (WL / MLength)  ' MLength is the Model Lgth in m
		' Deep-water dispersion: WL = 15.7 gives a period of about 3.17 s, and the next line turns
		' it into a frequency of about 1.98.
		SECWK = (2 * PI * WL / 9.81) ^ 0.5  ' Wave Period
		SECWK = 2 * PI / SECWK  ' Wave Frequency

		'-------------------------------------------------------------------------
		IP = 0
		MODDENS = WAREA

		' CD and ZZ start at 0; Drag_Coff sets ZZ to the largest ZQ and may leave CD at 0 for
		' other model types.
		Call Drag_Coff(CD, ZZ)

		' IP counts panels with VNDS(3, J) > 0; every later loop applies the same test in the same
		' order, so index IQ names the same panel in ZS and ES.
		For J = 1 To XP(0)
			If VNDS(3, J) > 0 Then
				IP = IP + 1
			End If
		Next J

		ReDim ES(IP)

		For N2 = 1 To 6
			' Re-dimensioned per mode so each mode starts from zeroed values.
			ReDim ZS(IP)
			IQ = 0
			IQ = 0
			DWTF = ZZ

			For LX_CALC = 1 To XP(0)
				If VNDS(3, LX_CALC) > 0 Then
					IQ = IQ + 1
					ZKE = InterCtLgt(ModelCal, Bn2, LX_CALC) / MLength
					SIG2 = ArrUnitEner(ModelCal, Bn2, LX_CALC, N2) / (WL ^ 0.5)

					' Equals -SECWK · exp(-XL2·ZZ) · exp(-i·XL2·ZKE): decay with depth ZZ and
					' phase set by the panel's InterCtLgt position.
					FLD = New Complex(-SECWK * Math.Exp(-XL2 * DWTF) * Math.Cos(XL2 * ZKE), -SECWK * Math.Exp(-XL2 * DWTF) * -Math.Sin(XL2 * ZKE))
					ZVAL = FLD * SIG2


					ZS(IQ) = ZVAL
				End If
			Next LX_CALC

			TEMP1 = 0

			' TEMP1 is reset on every pass, so ES(LX) is simply |Re ZS(LX)|, the velocity
			' amplitude used for linearisation.
			For LX = 1 To IP
				TEMP1 = 0
				ES(LX) = 0

				If TEMP1 < Math.Abs(ZS(LX).Real) Then
					TEMP1 = Math.Abs(ZS(LX).Real)
					ES(LX) = Math.Abs(ZS(LX).Real)
				End If
			Next LX

			WDAMP = 0
			IQ = 0

			For LX_CALC = 1 To XP(0)
				If VNDS(3, LX_CALC) > 0 Then
					IQ = IQ + 1
					' 8/(3π) times the amplitude is the equivalent-linear form of quadratic drag;
					' DS is scaled by MLength squared to a dimensional area.
					WDAMP = WDAMP + 1 / 2 * CD * (DS(LX_CALC) * MLength ^ 2) * 8 / 3 / PI * ES(IQ)

				End If
			Next LX_CALC

			' Damping is normalised by frequency and VOL, and the force below by 9.81 and WAREA.
			WDAMP = WDAMP / SECWK / VOL
			FLD = New Complex(0, 0)
			IQ = 0

			For LX_CALC = 1 To XP(0)
				If VNDS(3, LX_CALC) > 0 Then
					IQ = IQ + 1
					SDLESS = 1 / 2 * CD * (DS(LX_CALC) * MLength ^ 2) * 8 / 3 / PI * ES(IQ)
					FLD = New Complex(FLD.Real + SDLESS * ZS(IQ).Real, FLD.Imaginary + SDLESS * ZS(IQ).Imaginary)

				End If
			Next LX_CALC

			FLD = FLD / 9.81 / MODDENS
			Mor_Damp(Wnum, ModelCal, Bn2, N2) = WDAMP
			Mor_Force(Wnum, ModelCal, Bn2, N2) = FLD
		Next N2
	End Sub

	Sub Mori_AbsVel2(ByVal WL As Double, ByVal B33 As Double, ByVal A33 As Double, ByVal F3 As Complex, ByVal VO As Double, ByRef Heave As Object)
		'-------------------------------------------------------------------------
		' Mori Absolute Velocity of the body in its own incident wave
		'-------------------------------------------------------------------------
		' The single-body form of Mori_AbsVel_Interaction: the wave of unit amplitude gives each
		' panel facing down the velocity -SECWK*EXP(-K*ZZ) in the phase of its X, and the
		' linearised drag of these panels adds Mor_D to the heave damping and takes Mor_For off
		' the exciting force, both in the normalisation of B33 and F3.
		Dim CD As Double = 0
		Dim ZZ As Double
		Dim XL2, SDLESS As Double
		Dim SECWK As Double
		Dim ZVAL As Complex
		Dim LX As Integer

		XL2 = 2 * Math.PI / (WL / MLength)
		SECWK = (2 * PI * WL / 9.81) ^ 0.5  ' Wave Period
		SECWK = 2 * PI / SECWK  ' Wave Frequency
		Call Drag_Coff(CD, ZZ)

		' Mor_D and Mor_For are shared fields, reset on every call and read back through the H_
		' arrays.
		Mor_D = 0
		Mor_For = New Complex(0, 0)
		For LX = 1 To XP(0)
			If VNDS(3, LX) > 0 Then
				ZVAL = New Complex(-SECWK * Math.Exp(-XL2 * ZZ) * Math.Cos(XL2 * XP(LX)), -SECWK * Math.Exp(-XL2 * ZZ) * -Math.Sin(XL2 * XP(LX)))
				SDLESS = 1 / 2 * CD * (DS(LX) * MLength ^ 2) * 8 / 3 / PI * Math.Abs(ZVAL.Real)
				Mor_D = Mor_D + SDLESS
				Mor_For = Mor_For + SDLESS * ZVAL
			End If
		Next LX
		Mor_D = Mor_D / SECWK / VOL
		Mor_For = Mor_For / 9.81 / WAREA

		' Heave response with the Morison force taken off F3 and Mor_D added to B33 in the
		' imaginary part of the denominator.
		Heave = VO * (F3 - Mor_For) / New Complex(VO - 1 - A33, B33 + Mor_D)
		' Columns: 1 diffraction (MOTION), 2 Morison, 3 total.
		H_RAO(RunCal, 2) = Heave
		H_Damp(RunCal, 2) = Mor_D
		H_Damp(RunCal, 3) = B33 + Mor_D
		H_Force(RunCal, 2) = Mor_For
		H_Force(RunCal, 3) = F3 - Mor_For
	End Sub

	''' <summary>
	''' Gives CD by linear interpolation in a table chosen by ModelType; other types leave CD
	''' unchanged. ZZ only rises to the largest ZQ, so its starting value matters.
	''' </summary>
	Sub Drag_Coff(ByRef CD, ByRef ZZ)
		'PIR Paper
		Const IQ As Integer = 6
		Dim FF, DD, SF2, RA As Double
		Dim I, K As Double
		Dim L As Integer
		Dim WS As Double
		Dim W As Double

		DD = 0.0#
		FF = 0.0#
		For I = 1 To XQ(0)
			If FF < XQ(I) Then FF = XQ(I)
			If DD < YQ(I) Then DD = YQ(I)
			If ZZ < ZQ(I) Then ZZ = ZQ(I)
		Next I
		' FF and DD become twice the largest XQ and YQ.
		FF = FF * 2
		DD = DD * 2
		If ModelType(ModelCal) = "Semi-Submersible" Then
			Dim WK(IQ, 2) As Double
			WK(0, 1) = 0.0
			WK(0, 2) = 0.0
			WK(1, 1) = 1.0
			WK(1, 2) = 0.6
			WK(2, 1) = 2
			WK(2, 2) = 0.7
			WK(3, 1) = 5
			WK(3, 2) = 0.8
			WK(4, 1) = 10
			WK(4, 2) = 0.9
			WK(5, 1) = 40
			WK(5, 2) = 1.0
			WK(6, 1) = 41
			WK(6, 2) = 1.2

			' WS is the highest ZQ among panels with VNDS(3, K) < 0, or 0 if there are none.
			WS = 0
			For K = 1 To XQ(0)
				If VNDS(3, K) < 0 Then
					If WS < ZQ(K) Then WS = ZQ(K)
				End If
			Next K
			SF2 = ZZ - WS
			W = ((SF2 / 2) ^ 2 + (DD / 2) ^ 2) ^ 0.5
			RA = FF / (2 * W)
			' Above 40 CD jumps to 1.2; RA = 40 exactly hits the row WK(5) and gives 1.0.
			If RA > 40 Then
				CD = WK(6, 2)
			Else
				For L = 1 To 5
					' RA = 3 lies between rows (2, 0.7) and (5, 0.8): CD = 0.7 + 1 × 0.1 / 3 ≈
					' 0.733.
					If WK(L, 1) >= RA Then
						CD = WK(L - 1, 2) + (RA - WK(L - 1, 1)) * (WK(L, 2) - WK(L - 1, 2)) / (WK(L, 1) - WK(L - 1, 1))
						Exit For
					End If
				Next L
			End If
		End If

		If ModelType(ModelCal) = "Cylinder" Then
			Dim XLS(5, 2) As Double
			XLS(0, 1) = 0
			XLS(0, 2) = 0.0
			XLS(1, 1) = 0.5
			XLS(1, 2) = 1.1
			XLS(2, 1) = 1
			XLS(2, 2) = 0.9
			XLS(3, 1) = 2
			XLS(3, 2) = 0.9
			XLS(4, 1) = 4
			XLS(4, 2) = 0.9
			XLS(5, 1) = 8
			XLS(5, 2) = 1

			' The ratio ZZ / (2·DD) picks the row, and the test is strict: 0.75 lies between (0.5,
			' 1.1) and (1, 0.9), giving CD = 1.0.
			SF2 = ZZ / (2 * DD)
			If SF2 >= 8 Then
				CD = XLS(5, 2)
			Else
				For L = 1 To 5
					If XLS(L, 1) > SF2 Then
						CD = XLS(L - 1, 2) + (SF2 - XLS(L - 1, 1)) * (XLS(L, 2) - XLS(L - 1, 2)) / (XLS(L, 1) - XLS(L - 1, 1))
						Exit For
					End If
				Next L
			End If
		End If
	End Sub

#End Region

End Class
