' Numerical routines for special functions, written as members of the form class. PQCAL_R5
' advances a pair of three-term recurrences by one order per call and keeps its last two values in
' row 4 of SAVE_R5, so it must be called with N = 0, then 1, then 2, 3 and so on. STRVE_R5
' evaluates the Struve functions H0 and H1, and for large arguments it adds Y0 and Y1 from
' DYBES_R5. EZE1Z_R5 evaluates e^z·E1(z), choosing a series, a continued fraction or an asymptotic
' series by where z lies. DJBES_R5 and DYBES_R5 return Bessel J and Y values, and they append a
' message to ErrorRcd when they give up.
Option Strict Off
Option Explicit On

Imports System.Numerics
Imports VB = Microsoft.VisualBasic
Partial Public Class Main_Form
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' For N &gt;= 2 the update is P_n = (2n-1)x·P_(n-1) - (n-1)²·P_(n-2) and Q_n = (2n+1)x·Q_(n-1)
	''' - (n-1)(n+1)·Q_(n-2), so N = 2 gives P = 3x²-1 and Q = 15x²-3. Skipping an order leaves
	''' stale values, because N = 0 writes only slots 1 and 3 and N = 1 writes only slots 2 and 4.
	''' </summary>
	Public Sub PQCAL_R5(ByVal N As Object, ByVal X As Object, ByRef PN As Object, ByRef QN As Object)

		Dim A(2), B(2) As Double
		Dim XN As Double
		Dim TN As Double
		Dim UN As Double

		' Index 1 holds order n-2 and index 2 holds order n-1, as saved by the previous call.
		A(1) = SAVE_R5(4, 1)
		A(2) = SAVE_R5(4, 2)
		B(1) = SAVE_R5(4, 3)
		B(2) = SAVE_R5(4, 4)

		If (N = 0) Then
			A(1) = 1.0#
			B(1) = 1.0#
			PN = A(1)
			QN = B(1)
			SAVE_R5(4, 1) = A(1)
			SAVE_R5(4, 3) = B(1)
		ElseIf (N = 1) Then
			A(2) = X
			B(2) = X * 3.0#
			PN = A(2)
			QN = B(2)
			SAVE_R5(4, 2) = A(2)
			SAVE_R5(4, 4) = B(2)
		Else
			XN = N
			TN = (2.0# * XN - 1.0#) * X * A(2) - (XN - 1.0#) ^ 2 * A(1)
			UN = (2.0# * XN + 1.0#) * X * B(2) - (XN - 1.0#) * (XN + 1.0#) * B(1)
			A(1) = A(2)
			B(1) = B(2)
			A(2) = TN
			B(2) = UN
			PN = TN
			QN = UN
			' Shift the window so that the next call sees orders n-1 and n.
			SAVE_R5(4, 1) = A(1)
			SAVE_R5(4, 2) = A(2)
			SAVE_R5(4, 3) = B(1)
			SAVE_R5(4, 4) = B(2)
		End If
		Exit Sub
	End Sub
	''' <summary>
	''' Below 25 it sums power series scaled by 2/π: H0 = x - x³/9 + ... and H1 = x²/3 - x⁴/45 +
	''' .... At 25 and above it sums asymptotic series for H0 - Y0 (1/x - 1/x³ + 9/x⁵ ...) and for
	''' H1 - Y1 (1 + 1/x² - 3/x⁴ ...). Both loops stop once neither newest term exceeds 1e-8 in
	''' magnitude.
	''' </summary>
	Public Sub STRVE_R5(ByRef X0 As Object, ByRef H0 As Object, ByRef H1 As Object)

		Dim A0, R0, R1, T0, T1, X, S0, S1, RP, B0, K As Double
		Dim PI2, U0, U1 As Double

		' PI2 is π/2, so dividing by it multiplies by 2/π.
		PI2 = 1.5707963267949
		If X0 <> 0.0# Then
		Else
			H0 = 0.0#
			H1 = 0.0#
			Exit Sub
		End If
		X = Math.Abs(X0)
		B0 = X * X
		If (X < 25.0#) Then
			A0 = X
			S0 = B0 / 3.0#
			K = 2.0#
			H0 = A0
			H1 = S0
			Do
				R0 = K
				RP = R0 + 1.0#
				T1 = R0 + 3.0#
				A0 = -A0 * B0 / (RP * RP)
				S0 = -S0 * B0 / (RP * T1)
				H0 = H0 + A0
				H1 = H1 + S0
				K = K + 2.0#
				T0 = Math.Abs(A0)
				S1 = Math.Abs(S0)
				R1 = Math.Max(T0, S1)
			Loop While R1 > 1.0E-08
			H0 = H0 / PI2
			H1 = H1 / PI2
		Else
			A0 = 1.0# / X
			S0 = 1.0# / B0
			K = 2.0#
			H0 = A0
			H1 = S0
			Do
				R0 = K
				RP = R0 - 1.0#
				T1 = R0 + 1.0#
				A0 = -A0 * RP * RP / B0
				S0 = -S0 * RP * T1 / B0
				H0 = H0 + A0
				H1 = H1 + S0
				K = K + 2.0#
				T0 = Math.Abs(A0)
				S1 = Math.Abs(S0)
				R1 = Math.Max(T0, S1)
			Loop While R1 > 1.0E-08
			U0 = DYBES_R5(0, X)
			U1 = DYBES_R5(1, X)
			H0 = H0 / PI2 + U0
			H1 = (H1 + 1.0#) / PI2 + U1
		End If
		' H0 has only odd powers and H1 only even powers, so only H0 takes the sign of X0.
		If (X0 < 0.0#) Then
			H0 = -H0
		End If
		Exit Sub
	End Sub
	''' <summary>
	''' Returns the result as EC + i·ES. The sign of YY is dropped and the result is conjugated at
	''' the end, so all the work is done in the upper half-plane.
	''' </summary>
	Public Sub EZE1Z_R5(ByVal XX As Object, ByVal YY As Object, ByRef EC As Object, ByRef ES As Object)

		Dim EU, CE1, SE, CS, CT, CK As Double
		Dim X, Y, R, TA, TB, M As Double
		Dim T0, T1, SR, SI As Double
		Dim K As Integer
		PI = 3.14159265358979
		EU = 0.5772156649015

		X = XX
		Y = System.Math.Abs(YY)
		R = Math.Sqrt(X * X + Y * Y)
		TA = Math.Atan2(Y, X)
		If (R <= 25.0#) Then
			' The continued fraction is evaluated bottom up over ten levels. ZT starts as z +
			' 10/(1 + 10/z), each pass wraps it as z + c/(1 + c/ZT) for c = 9 down to 1, and the
			' result is 1/ZT.
			If (X > 0.0# And R > 8.0#) OrElse (X <= 0.0# And Y > 10.0#) Then
				Dim Z1, Z0, ZC, ZT As Complex
				Z1 = New Complex(X, Y)
				Z0 = New Complex(1.0#, 0.0#)
				ZC = New Complex(10.0#, 0.0#)
				ZT = Z1 + ZC / (Z0 + ZC / Z1)
				For K = 1 To 9
					ZC = New Complex(10 - K, 0)
					ZT = Z1 + ZC / (Z0 + ZC / ZT)
				Next K
				ZC = Z0 / ZT
				EC = ZC.Real
				ES = ZC.Imaginary

				If YY < 0.0# Then
					ES = -ES
				End If
				Exit Sub
			Else
				' Power series E1(z) = -γ - ln z - Σ(-z)^k/(k·k!), using ln z = ln r + iθ. CK
				' holds (-1)^k·r^k/(k·k!); at k = 2 it is r²/4.
				CE1 = -EU - Math.Log(R) + R * Math.Cos(TA)
				SE = -TA + R * Math.Sin(TA)
				CK = -R
				For K = 2 To 100
					M = K
					TB = TA * M
					CK = -CK * R * (M - 1.0#) / M / M
					CE1 = CE1 - CK * Math.Cos(TB)
					SE = SE - CK * Math.Sin(TB)
					If K = 100 Then Exit For
					' Summation stops after 100 terms, or when the newest term is within 1e-8 of
					' both parts relative to their size. A zero imaginary sum skips its own test.
					If SE = 0.0# OrElse Math.Abs(CK / SE) <= 0.00000001 Then
						If Math.Abs(CK / CE1) <= 0.00000001 Then Exit For
					End If
				Next K
				' Multiply by e^z = e^x(cos y + i sin y).
				CS = Math.Exp(X) * Math.Cos(Y)
				CT = Math.Exp(X) * Math.Sin(Y)

				EC = CS * CE1 - CT * SE
				ES = CS * SE + CT * CE1


				If YY < 0.0# Then
					ES = -ES
				End If
				Exit Sub
			End If
		End If
		' Asymptotic series (1/z)·Σ(-1)^k·k!/z^k, with T0 = (-1)^k·(k-1)!/r^k. SR collects the
		' negated real part and SI the imaginary part. Summation stops when a term would grow,
		' because past its smallest term the series diverges.
		T0 = -1.0# / R

		SR = T0 * Math.Cos(TA)
		SI = T0 * Math.Sin(TA)

		For K = 2 To 100
			T1 = -T0 / R * (K - 1)
			If SI = 0.0# OrElse Math.Abs(T1 / SI) <= -80.0# Then
				If SR <> 0.0# Then
					If Math.Abs(T1 / SR) <= 0.00000001 Then Exit For
				End If
			End If
			If (Math.Abs(T0) < Math.Abs(T1)) Then Exit For
			T0 = T1
			SR = SR + T0 * Math.Cos(TA * K)
			SI = SI + T0 * Math.Sin(TA * K)
		Next K

		EC = -SR
		ES = SI

		' On the negative real axis θ is π, and the imaginary part is replaced by -π·e^x.
		If Math.Abs(PI - Math.Abs(TA)) < 0.0000000001# Then
			ES = -PI * Math.Exp(X)
		End If
		If YY < 0.0# Then
			ES = -ES
		End If
		Exit Sub
	End Sub
	''' <summary>
	''' Miller's backward recurrence: seed far above the wanted order, run J_(l-1) = (2l/x)J_l -
	''' J_(l+1) down to order 0, and divide the value caught at order |N| by J0 + 2(J2 + J4 + ...),
	''' which equals 1 for true J values. For |x| = 5 and N = 3, NK = 21 and MM = 26, which becomes
	''' 27.
	''' </summary>
	Public Function DJBES_R5(ByVal N As Object, ByVal X As Object) As Object

		Dim H0, H1, H2, H, E0, ONE, XA, XH, SUM, BJ, T, A, B, MM, I As Double
		Dim NA, NK, L, K As Integer

		ONE = 1.0#
		E0 = 1.0E-55
		NA = Math.Abs(N)
		XA = Math.Abs(X)
		' Orders or arguments of 30000 or more record a message and return 0.
		If NA - 30000 >= 0 Then GoTo 60

		If XA - 10.0# >= 0.0# Then
			If XA - 100.0# >= 0.0# Then

				If XA - 30000.0# >= 0.0# Then GoTo 60

				NK = 0.073 * XA + 47.0#
			Else
				NK = 0.27 * XA + 27.0#
			End If
		ElseIf XA - 1.0# <= 0.0# Then
			' For |x| <= 2e-5 the two-term series at label 70 is used instead.
			If XA - 0.00002 <= 0.0# Then GoTo 70
			NK = 14
		Else
			NK = 1.4 * XA + 14.0#
		End If

		H2 = 2.0# / X
		MM = Math.Max(NA, CInt(XA)) + NK
		H0 = 0.0#
		H1 = 1.0E-75
		SUM = 0.0#
		' An odd MM makes the second step of each pass land on an even order, which is the one
		' added to SUM.
		If MM Mod 2 = 0 Then MM = MM + 1

		For I = 1 To MM Step 2
			L = MM - I + 1
			H = (L + 1) * H1 * H2 - H0
			If NA - L = 0 Then T = H
			L = L - 1
			H0 = H1
			H1 = H
			H = (L + 1) * H1 * H2 - H0
			If NA - L = 0 Then T = H
			SUM = SUM + H
			' T is rescaled only once it has been caught, that is, once L <= |N|.
			If Math.Abs(SUM) - 1.0E+55 >= 0.0# Then
				H = H * E0
				H1 = H1 * E0
				SUM = SUM * E0
				If NA - L >= 0 Then T = T * E0
			End If
			H0 = H1
			H1 = H
		Next I

		' SUM counted J0 once; doubling it and subtracting J0 gives the normalising sum.
		SUM = SUM + SUM - H
		BJ = T / SUM
10:
		' J_(-n) = (-1)^n·J_n.
		If N >= 0 Then
			DJBES_R5 = BJ
		ElseIf NA Mod 2 = 0 Then
			DJBES_R5 = BJ
		Else
			DJBES_R5 = -BJ
		End If
		Exit Function
70:
		' Uses J_n ≈ (x/2)^n/n!·(1 - (x/2)²/(n+1)). If B would underflow, the function returns 0
		' instead.
		XH = 0.5 * X
		If NA = 0 Then
			DJBES_R5 = ONE - XH * XH
			Exit Function
		End If
		If XA <= 1.0E-77 Then GoTo 40
		A = ONE
		B = ONE
		For K = 1 To NA
			If Math.Abs(B) <= 1.0E-77 * Math.Abs(A / XH) Then GoTo 40
			B = B * XH / A
			A = A + ONE
		Next K
		BJ = B * (ONE - XH * XH / A)
		GoTo 10
60: ErrorRcd = ErrorRcd & vbCrLf & VB.Space(5) & "THE VALUE OF DJBES IS NOT ACCURATE, N=" & Format(N, "#######") & " , X=" & Format(X, "#######.0000000000000000") & vbCrLf
40:
		' Label 60 falls through to here after recording its message.
		DJBES_R5 = 0.0#
	End Function
	''' <summary>
	''' For x &gt; 0 only. Backward recurrence, started at an M that is a multiple of 4, gives
	''' normalised J0, J1 and Σ(-1)^(k+1)·J_2k/k. Then Y0 = (2/π)[(γ + ln(x/2))J0 + 2·sum], Y1 comes
	''' from J1·Y0 - J0·Y1 = 2/(πx), and forward recurrence gives higher orders.
	''' </summary>
	Private Function DYBES_R5(ByVal N As Object, ByVal X As Object) As Object

		Dim J0, J1, J2, SUM, BJ1, B0, B1, BY0, BY1, BYN, ENS, ENP As Double
		Dim TPI, EU, E0, RP2, XK, LOGX, LM, EN, N0 As Double
		Dim M, NA, K As Integer


		' x <= 0 records a message and returns -1e75.
		If X <= 0 Then GoTo 70

		TPI = 0.6366197723675814
		EU = 0.5772156649015329
		E0 = 1.0E-55

		NA = Math.Abs(N)
		If NA - 30000 >= 0 Then GoTo 60
		If (X - 30000.0#) >= 0 Then GoTo 60
		RP2 = 2.0# / X

		If (X - 100.0#) >= 0 Then
			EN = 1.073 * X + 47.0#
		ElseIf (X - 10.0#) >= 0 Then
			EN = 1.27 * X + 28.0#
		ElseIf (X - 1.0#) >= 0 Then
			EN = 2.4 * X + 15.0#
		ElseIf (X - 0.1) >= 0 Then
			EN = 17.0#
		ElseIf (X - 0.00002) <= 0 Then
			GoTo 20
		Else
			EN = 10.0#
		End If

		J0 = 0.0#
		J1 = 1.0E-75
		SUM = 0.0#
		BJ1 = 0.0#
		' For x = 5, EN = 27, M = 27 + 4 - 3 = 28 and N0 = 14.
		M = EN + 4.0# - EN Mod 4.0#
		N0 = M / 2.0#

		' Each pass takes four steps down from order M. Order M-2 (≡ 2 mod 4) is added to BJ1 and
		' order M-4 is subtracted, with N0 as half the order. Exiting at M = 4 leaves J2 as order
		' 0 and J1 as order 1.
		Do
			J2 = M * J1 * RP2 - J0
			J0 = (M - 1) * J2 * RP2 - J1
			N0 = N0 - 1.0#
			BJ1 = BJ1 + J0 / N0
			SUM = SUM + J0
			If Math.Abs(SUM) - 1.0E+55 >= 0.0# Then
				J2 = J2 * E0
				J0 = J0 * E0
				SUM = SUM * E0
				BJ1 = BJ1 * E0
			End If
			J1 = (M - 2) * J0 * RP2 - J2
			J2 = (M - 3) * J1 * RP2 - J0
			If M - 4 = 0 Then Exit Do

			N0 = N0 - 1.0#
			BJ1 = BJ1 - J2 / N0
			SUM = SUM + J2
			If Math.Abs(SUM) - 1.0E+55 >= 0.0# Then
				J2 = J2 * E0
				J1 = J1 * E0
				SUM = SUM * E0
				BJ1 = BJ1 * E0
			End If
			J0 = J1
			J1 = J2
			M = M - 4
		Loop

		' SUM held the even orders from 2 up, so this forms J0 + 2(J2 + J4 + ...).
		SUM = SUM + SUM + J2
		B0 = J2 / SUM
		B1 = J1 / SUM
		BJ1 = BJ1 / SUM

		BY0 = (B0 * (EU - Math.Log(RP2)) + BJ1 + BJ1) * TPI
		If NA = 0 Then GoTo 30

		BY1 = (B1 * BY0 - 0.5 * TPI * RP2) / B0
		If NA - 1 = 0 Then GoTo 40

		For K = 2 To NA
			' Very negative Y values are stepped at a 1e-10 scale. A result that is still large is
			' reported as overflow.
			If BY1 + 1.0E+65 <= 0.0# Then
				ENP = BY1 * 1.0# * 1.0E-10
				ENS = (K - 1) * ENP * RP2 - BY0 * 1.0# * 1.0E-10
				If Math.Abs(ENS) >= 1.0E+65 Then
					GoTo 80

				End If
				ENS = ENS * 1.0# * 1.0E+10
			Else
				ENS = (K - 1) * BY1 * RP2 - BY0
			End If

			BY0 = BY1
			BY1 = ENS
		Next K
50:
		BYN = ENS
		GoTo 55
40:
		BYN = BY1
55:
		' Y_(-n) = (-1)^n·Y_n.
		If N >= 0 Then
			DYBES_R5 = BYN
		ElseIf N Mod 2 = 0 Then
			DYBES_R5 = BYN
		Else
			DYBES_R5 = -BYN
		End If
		Exit Function
30:
		DYBES_R5 = BY0
		Exit Function
20:
		' Leading terms for tiny x: B0 and B1 approximate J0 and J1 for the Wronskian. Orders at
		' or above LM are reported as overflow instead of being recursed.
		LOGX = Math.Log(RP2)
		BY0 = (EU - LOGX + (LOGX + 1.0# - EU) / RP2 ^ 2) * TPI
		If NA = 0 Then GoTo 30
		XK = 1.0# / RP2
		B0 = 1.0# - XK * XK
		B1 = (1.0# - 0.5 * XK * XK) * XK
		BY1 = (B1 * BY0 - 0.5 * TPI * RP2) / B0
		If NA - 1 = 0 Then GoTo 40

		LM = 149.668025 / CSng(LOGX)
		If NA - LM >= 0.0# Then GoTo 80
		For K = 2 To NA
			ENS = (K - 1) * BY1 * RP2 - BY0
			BY0 = BY1
			BY1 = ENS
		Next K
		GoTo 50
70:
		ErrorRcd = ErrorRcd & vbCrLf & "THE ARGUMENT OF DYBES IS INVALID. N=" & Format(N, "#######") & " , X=" & Format(X, "#######.0000000000000000") & vbCrLf
		DYBES_R5 = -1.0E+75
		Exit Function
80:
		ErrorRcd = ErrorRcd & vbCrLf & "THE VALUE OF DYBES IS OVERFLOW. N=" & Format(N, "#######") & " , X=" & Format(X, "#######.0000000000000000") & vbCrLf
		DYBES_R5 = -1.0E+75
		Exit Function
60: ErrorRcd = ErrorRcd & vbCrLf & "THE VALUE OF DYBES IS NOT ACCURATE. N=" & Format(N, "#######") & " , X=" & Format(X, "#######.0000000000000000") & vbCrLf
		DYBES_R5 = 0.0#
	End Function


End Class
