' Evaluates a pair of results R0 and R1 from inputs X and Y, choosing one of six formulas by the
' sizes of X, Y and their hypotenuse W. Four of the branches sum a series whose terms come from
' helpers that build each term by recurrence from earlier ones. FNCAL_R6, UVCAL_R6 and IJCAL_R6
' keep that running state in rows 1, 2 and 3 of SAVE_R6. Each must therefore be called with its
' starting index first and then with consecutive indices, as the loops here do.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class Main_Form
    Inherits Form

	''' <summary>
	''' Branch choice, for example: X=2, Y=5 gives Y &gt; 3.4 with X &lt; 7.5, so the first series.
	''' X=10, Y=12 gives W≈15.6, so the W &gt; 14 series. X=4, Y=2 gives Y &gt; 1, so the UVCAL_R6
	''' series. X=4, Y=0.5 falls to the last branch with R=8.
	''' </summary>
	Sub RWAVE_R6(ByRef X As Object, ByRef Y As Object, ByRef R0 As Object, ByRef R1 As Object)
        Dim ER0, ER1, EI, AR, XS, VG, RR, RJ, UE, UO, VE, VO, FI, FJ As Double
        Dim RD, H, DH, EPS, ESP, R, W, W1, PW1, PW3, RB0, JB1, V0, XU, XW, ZW, FAC As Double
        Dim NT, NU, NV, NK As Integer
        ' PI and PI05 are not declared locally, so these assignments set shared values on every
        ' call.
        PI = 3.14159265358979
        PI05 = PI * 0.5
        EPS = 0.0000000001

		' X is tested first, so X and Y both near zero take this branch, and R1 is forced to zero.
		If (X - EPS <= 0) Then
            Call EZE1Z_R6(CDbl(-Y), -EPS, ER0, EI)
            R0 = ER0
            R1 = 0.0
		ElseIf (Y - EPS <= 0) Then 
            Call STRVE_R6(X, XS, VG)
            V0 = DYBES_R6(0, X)
            XU = DYBES_R6(1, X)
            R0 = -PI05 * (XS + V0)
            R1 = PI05 * (VG + XU) - 1
		Else
			W = Math.Sqrt(X * X + Y * Y)
			If (Y > 1.7 * X And X < 7.5) Then
                ZW = (-X * X) / 4
                Call EZE1Z_R6(-Y, 0.0, ER1, EI)
                Call FNCAL_R6(0, Y, AR)
                RR = AR + ER1
                RJ = 0
                XW = 1
                For NT = 1 To 100
                    ' XW becomes ZW^NT/(NT!)^2. With X=2, ZW=-1, so XW is -1 after NT=1 and 0.25
                    ' after NT=2.
                    XW = XW * ZW / NT ^ 2
                    Call FNCAL_R6(NT, Y, AR)
                    RD = XW * (AR + ER1)
                    H = RD * (2 * NT) / X
                    RR = RR + RD
                    RJ = RJ + H
                    DH = Math.Max(Math.Abs(RD), Math.Abs(H))
                    ' Each loop stops once both newest terms fall below 1e-7. Otherwise it returns
                    ' whatever was summed after its last pass, with no signal.
                    If (DH < 0.0000001) Then Exit For
                Next NT
                R0 = RR
                R1 = RJ
            ElseIf W > 14 Then
                R = Y / W
                Call PQCAL_R6(0, R, FI, FJ)
                PW1 = W
                PW3 = W * W * W
                RR = FI / PW1
                RJ = FJ / PW3
                For NK = 1 To 50
                    ' PW1 tracks W^(NK+1) and PW3 tracks W^(NK+3), so each term divides by the
                    ' next power without calling Pow.
                    PW1 = PW1 * W
                    PW3 = PW3 * W
                    Call PQCAL_R6(NK, R, FI, FJ)
                    RD = FI / PW1
                    H = FJ / PW3
                    RR = RR + RD
                    RJ = RJ + H
                    DH = Math.Max(Math.Abs(RD), Math.Abs(H))
                    If (DH < 0.0000001) Then Exit For
                Next NK
                V0 = DYBES_R6(0, X)
                XU = DYBES_R6(1, X)
                ESP = PI * Math.Exp(-Y)
                R0 = -ESP * V0 - RR
                R1 = ESP * XU + RJ * X
            ElseIf Y > 0.25 * X Then 
                Call UVCAL_R6(1, X, Y, UE, UO, VE, VO)
                RR = UE / 2 + UO / 6
                RJ = VE / 2 + VO / 6
                W1 = 2
                For NU = 2 To 100
                    ' W1 starts at 2! and becomes (2NU)!, for example 2*4*3=24 at NU=2. Dividing
                    ' again by 2NU+1 gives (2NU+1)! for the odd parts, which matches the UO/6 =
                    ' UO/3! seed.
                    W1 = W1 * (2 * NU * (2 * NU - 1))
                    Call UVCAL_R6(NU, X, Y, UE, UO, VE, VO)
                    RD = UE / W1 + UO / W1 / (2 * NU + 1)
                    H = VE / W1 + VO / W1 / (2 * NU + 1)
                    RR = RR + RD
                    RJ = RJ + H
                    DH = Math.Max(Math.Abs(RD), Math.Abs(H))
                    If (DH < 0.0000001) Then Exit For
                Next NU
                Call STRVE_R6(X, XS, VG)
                RB0 = DJBES_R6(0, X)
                V0 = DYBES_R6(0, X)
                JB1 = DJBES_R6(1, X)
                XU = DYBES_R6(1, X)
                ESP = -Math.Exp(-Y)
                R0 = ESP * (RR + PI05 * (V0 + XS * W / X) + RB0 * Math.Log((Y + W) / X))
                R1 = ESP * (RJ - PI05 * (XU + XS * (Y / X) ^ 2 / W + VG * W / X) + W / X - RB0 * Y / X / W - JB1 * Math.Log((Y + W) / X))
            Else
				R = X / Y
                Call IJCAL_R6(0, R, RR, RJ)
                FAC = 1
                For NV = 1 To 100
                    ' FAC becomes Y^NV/NV!, so the terms form a power series in Y; the RJ sum is
                    ' scaled by 1/Y afterwards.
                    FAC = FAC * Y / NV
                    Call IJCAL_R6(NV, R, FI, FJ)
                    RD = FI * FAC
                    H = FJ * FAC
                    RR = RR + RD
                    RJ = RJ + H
                    DH = Math.Max(Math.Abs(RD), Math.Abs(H))
                    If (DH < 0.0000001) Then Exit For
                Next NV
                RJ = RJ / Y
                Call STRVE_R6(X, XS, VG)
                V0 = DYBES_R6(0, X)
                XU = DYBES_R6(1, X)
                ESP = -1 * Math.Exp(-Y)
                R0 = ESP * (RR + PI05 * (XS + V0))
                R1 = ESP * (RJ - PI05 * (VG + XU) + 1)
			End If
		End If
		
		Exit Sub
		
	End Sub
	
	''' <summary>
	''' FNY comes from two running products, MO and MP, each multiplied by index factors over Y²,
	''' with XM their cumulative sum.
	''' </summary>
	Sub FNCAL_R6(ByVal N As Object, ByVal Y As Object, ByRef FNY As Object)
        Dim XM, MO, MP As Double
		XM = SAVE_R6(1, 1)
		MO = SAVE_R6(1, 2)
		MP = SAVE_R6(1, 3)
		
		' N=0 only zeroes the sum and returns 0. N=1 then adds onto that zero, so skipping N=0
		' would carry over a stale sum.
		If (N = 0) Then
			XM = 0
		ElseIf (N = 1) Then 
			MO = 1 / Y
			MP = 1 / Y / Y
			XM = XM + MO + MP
		Else
			' With Y=2, the N=1 call gives MO=0.5, MP=0.25, XM=0.75. N=2 gives MO=0.25, MP=0.375,
			' XM=1.375.
			MO = MO * ((2 * N - 2) * (2 * N - 3)) / Y / Y
			MP = MP * ((2 * N - 1) * (2 * N - 2)) / Y / Y
			XM = XM + MO + MP
		End If
		FNY = XM
		
		SAVE_R6(1, 1) = XM
		SAVE_R6(1, 2) = MO
		SAVE_R6(1, 3) = MP
		
	End Sub
	
	
	''' <summary>
	''' MEV holds Y^(2N-1) and MO holds Y^(2N). The U and V values for index N are derived from
	''' those of N-1 stored in row 2, and N=1 seeds them.
	''' </summary>
	Sub UVCAL_R6(ByVal N As Object, ByVal X As Object, ByVal Y As Object, ByRef UE As Object, ByRef UO As Object, ByRef VE As Object, ByRef VO As Object)
		
        Dim MEV, MO, WP, WM, WN, W, XUE, XUO, XVE, XVO As Double

        MEV = SAVE_R6(2, 1)
		MO = SAVE_R6(2, 2)
		XUE = SAVE_R6(2, 3)
		XUO = SAVE_R6(2, 4)
		XVE = SAVE_R6(2, 5)
		XVO = SAVE_R6(2, 6)
		W = Math.Sqrt(X * X + Y * Y)
		If (N = 1) Then
            MEV = Y
			MO = Y * Y
			XUE = MEV * W / 2
			XUO = MO * W / 3
			XVE = MEV * X / W / 2
			XVO = MO * X / W / 3
		Else
            WP = 2 * N
			WM = 2 * N - 1
			WN = 2 * N + 1
			MEV = MEV * Y * Y
			MO = MO * Y * Y
			' The V updates read the previous XUE and XUO, so they must run before those values
			' are overwritten below.
			XVE = MEV / WP * X / W - WM / WP * (X * X * XVE + 2 * X * XUE)
			XVO = MO / WN * X / W - WP / WN * (X * X * XVO + 2 * X * XUO)
			XUE = MEV / WP * W - WM / WP * X * X * XUE
			XUO = MO / WN * W - WP / WN * X * X * XUO
		End If

		UE = XUE
		UO = XUO
		VE = XVE
		VO = XVO
		SAVE_R6(2, 1) = MEV
		SAVE_R6(2, 2) = MO
		SAVE_R6(2, 3) = XUE
		SAVE_R6(2, 4) = XUO
		SAVE_R6(2, 5) = XVE
		SAVE_R6(2, 6) = XVO
		
		Exit Sub
		
	End Sub
	
	''' <summary>
	''' Keeps the two previous RL and VG values, and N=0 and N=1 seed them separately. X is divided
	''' by at N=0, so it must be nonzero; the caller guarantees this through X &gt; EPS.
	''' </summary>
	Sub IJCAL_R6(ByVal N As Object, ByVal X As Object, ByRef FIN As Object, ByRef FJN As Object)
        Dim RL(2), VG(2), XIN, XJN, XK, S2, EX As Double

        RL(1) = SAVE_R6(3, 1)
        RL(2) = SAVE_R6(3, 2)
        VG(1) = SAVE_R6(3, 3)
        VG(2) = SAVE_R6(3, 4)
        S2 = X * X
		EX = Math.Sqrt(1 + S2)
		If (N = 0) Then
            RL(1) = Math.Log((1 + EX) / X)
            VG(1) = (-1 / EX) / X
			FIN = RL(1)
			FJN = VG(1)
			SAVE_R6(3, 1) = RL(1)
			SAVE_R6(3, 3) = VG(1)
		ElseIf (N = 1) Then 
			RL(2) = EX - X
			VG(2) = (X / EX - 1)
			FIN = RL(2)
			FJN = VG(2)
			SAVE_R6(3, 2) = RL(2)
			SAVE_R6(3, 4) = VG(2)
		Else
			XIN = N
			' RL(1) and VG(1) still hold index N-2 here. They are shifted only after both new
			' values are computed, so the next call sees N-1 in slot 1.
			XJN = (EX - S2 * (N - 1) * RL(1)) / XIN
            XK = X * ((1 / EX) - (N - 1) * (2 * RL(1) + X * VG(1))) / XIN
			RL(1) = RL(2)
			VG(1) = VG(2)
            RL(2) = XJN
            VG(2) = XK
			FIN = XJN
            FJN = XK
            SAVE_R6(3, 1) = RL(1)
			SAVE_R6(3, 2) = RL(2)
			SAVE_R6(3, 3) = VG(1)
            SAVE_R6(3, 4) = VG(2)
        End If
    End Sub
End Class
