' Evaluates special functions and drives the solution for one wavelength: a paired three-term
' recurrence (P, Q), the Struve functions H0 and H1, exp(z)·E1(z) for complex z, and Bessel
' functions J_n and Y_n of integer order. STRVE_R6 calls DYBES_R6 for large arguments. PQCAL_R6
' keeps its last two orders in row 4 of the shared SAVE_R6 array, so it must be called with orders
' 0, 1, 2, … in turn. The Bessel routines report bad or inaccurate cases by appending text to the
' shared ErrorRcd and returning a fixed value instead of raising an error. WPANEL fills the shared
' heading array BETA and then calls the solver stages in a fixed order, timing the whole run.
Imports System.Numerics
Imports System.Math

Partial Public Class Main_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Advances both recurrences by one order per call, reading the previous two P and Q values
    ''' from SAVE_R6(4,1..4) and writing the new ones back. N = 1 leaves slots 1 and 3 untouched,
    ''' and N ≥ 2 uses whatever is stored, so orders must run 0, 1, 2, … with the same X. Example
    ''' with X = 2: N=0 gives 1 and 1; N=1 gives 2 and 6; N=2 gives 3·2·2 − 1·1 = 11 and 5·2·6 −
    ''' 1·3·1 = 57.
    ''' </summary>
    Sub PQCAL_R6(ByVal N, ByVal X, ByRef PN, ByRef QN)
        'PN = P(N,X) , QN = Q(N,X)
        Dim P(2), PN2, Q(2), QN2 As Double

        P(1) = SAVE_R6(4, 1)
        P(2) = SAVE_R6(4, 2)
        Q(1) = SAVE_R6(4, 3)
        Q(2) = SAVE_R6(4, 4)

        If N = 0 Then
            P(1) = 1
            Q(1) = 1
            PN = P(1)
            QN = Q(1)
            SAVE_R6(4, 1) = P(1)
            SAVE_R6(4, 3) = Q(1)
        ElseIf N = 1 Then
            P(2) = X
            Q(2) = X * 3.0
            PN = P(2)
            QN = Q(2)
            SAVE_R6(4, 2) = P(2)
            SAVE_R6(4, 4) = Q(2)
        Else
            Dim XR As Double = N
            PN2 = (2 * XR - 1) * X * P(2) - (XR - 1) ^ 2 * P(1)
            QN2 = (2 * XR + 1) * X * Q(2) - (XR - 1) * (XR + 1) * Q(1)
            ' Shifts the window so that slot 1 holds order N−1 and slot 2 holds order N for the
            ' next call.
            P(1) = P(2)
            Q(1) = Q(2)
            P(2) = PN2
            Q(2) = QN2
            PN = PN2
            QN = QN2
            SAVE_R6(4, 1) = P(1)
            SAVE_R6(4, 2) = P(2)
            SAVE_R6(4, 3) = Q(1)
            SAVE_R6(4, 4) = Q(2)
        End If
    End Sub

    ''' <summary>
    ''' Returns H0(X0) and H1(X0) through the ByRef outputs. Below |X0| = 25 it sums the power
    ''' series H0 = (2/π)(x − x³/3² + x⁵/(3²5²) − …) and H1 = (2/π)(x²/3 − x⁴/(3²·5) + …). From 25
    ''' up it sums asymptotic series for H0 − Y0 and H1 − Y1, then adds Y0 and Y1 from DYBES_R6.
    ''' Both loops stop once the larger of the two newest terms is at most 1e-8. Zero input gives 0
    ''' for both outputs.
    ''' </summary>
    Sub STRVE_R6(ByRef X0, ByRef H0, ByRef H1)
        'H0 = H0(X0) , H1 = H1(X0)
        If X0 = 0 Then
            H0 = 0.0#
            H1 = 0.0#
            Exit Sub
        End If
        Dim X As Double = Abs(X0)
        Dim R1 As Double
        ' R1 is π/2, so dividing by it applies the 2/π factor shared by all the series.
        R1 = 1.5707963267949
        Dim X1 As Double = X * X
        If X >= 25.0 Then
            Dim R0 As Double = 1.0 / X
            Dim R As Double = 1.0 / X1
            Dim XD As Double = 2.0
            H0 = R0
            H1 = R
            Dim A0 As Double
            Dim B1, B00 As Double
            Do
                Dim XDN2 As Double
                XDN2 = XD - 1
                Dim XDN As Double
                XDN = XD + 1
                ' Each asymptotic term comes from the previous one; with XD = 2 the H0 term goes
                ' from 1/x to −1/x³ and the H1 term from 1/x² to −3/x⁴.
                R0 = -R0 * XDN2 * XDN2 / X1
                R = -R * XDN2 * XDN / X1
                H0 = H0 + R0
                H1 = H1 + R
                XD = XD + 2
                A0 = Abs(R0)
                B1 = Abs(R)
                B00 = Math.Max(A0, B1)
            Loop While (B00 > 1.0E-8)
            Dim F0 As Double = DYBES_R6(0, X)
            Dim F1 As Double = DYBES_R6(1, X)
            H0 = H0 / R1 + F0
            ' The H1 − Y1 series starts with the constant 1, which is added here instead of being
            ' placed in the loop.
            H1 = (H1 + 1.0) / R1 + F1
        Else
            Dim R0 As Double
            R0 = X
            Dim R As Double
            R = X1 / 3
            Dim XD As Double = 2.0
            H0 = R0
            H1 = R
            Dim A0 As Double
            Dim B1, B00 As Double
            Do
                Dim XDN As Double
                XDN = XD
                Dim XDN1 As Double
                XDN1 = XDN + 1
                Dim XDN3 As Double
                XDN3 = XDN + 3
                ' Each pass multiplies the previous terms by −x²/(XD+1)² for H0 and by
                ' −x²/((XD+1)(XD+3)) for H1; for XD = 2 the divisors are 9 and 15.
                R0 = -R0 * X1 / (XDN1 * XDN1)
                R = -R * X1 / (XDN1 * XDN3)
                H0 = H0 + R0
                H1 = H1 + R
                XD = XD + 2
                A0 = Abs(R0)
                B1 = Abs(R)
                B00 = Math.Max(A0, B1)
            Loop While (B00 > 1.0E-8)
            H0 = H0 / R1
            H1 = H1 / R1
        End If

        ' H0 is odd in x and H1 is even, so only H0 changes sign for negative input; the series
        ' above used |X0|.
        If X0 < 0 Then
            H0 = -H0
        End If
    End Sub

    ''' <summary>
    ''' Returns the real and imaginary parts of exp(z)·E1(z) for z = XX + i·YY. It works with |YY|
    ''' and conjugates the result at the end when YY is negative. The method depends on the region:
    ''' |z| &gt; 25 uses the asymptotic series; |z| &gt; 8 with XX &gt; 0, or |YY| &gt; 10 with XX ≤
    ''' 0, uses a continued fraction; every other case uses the convergent power series multiplied
    ''' by exp(z).
    ''' </summary>
    Sub EZE1Z_R6(ByVal XX, ByVal YY, ByRef EC, ByRef ES)
        'EC = Real(Exp(z) * E1(X)) , ES = Imag(Exp(z) * E1(X))
        PI = 3.14159265358979
        Const GAMMA = 0.5772156649015
        Dim X As Double = CDbl(XX)
        Dim Y As Double = Abs(YY)
        Dim R As Double = Sqrt(X * X + Y * Y)
        Dim A0 As Double = Math.Atan2(Y, X)
        Dim CR As Double
        Dim CI As Double
        If R > 25# Then
            GoTo l30
        End If
        If X > 0.0 And R > 8.0 Then
            GoTo l20
        End If
        If X <= 0.0 And Y > 10.0 Then
            GoTo l20
        End If
        ' Power series E1(z) = −γ − ln z − Σ(−z)^k/(k·k!) in polar form, with r = |z| and angle
        ' A0; this line holds the constant, logarithm and k = 1 terms.
        CR = -GAMMA - Log(R) + R * Cos(A0)
        CI = -A0 + R * Sin(A0)

        Dim CK As Double = -R

        For K As Integer = 2 To 100
            Dim KR As Double = K
            Dim X1 As Double = A0 * KR
            ' CK is (−1)^k·r^k/(k·k!), and each term is the previous one times −r(k−1)/k². For k =
            ' 2 this gives r²/4, which is subtracted with cos(2θ) and sin(2θ).
            CK = -CK * R * (KR - 1.0) / KR / KR
            CR = CR - CK * Cos(X1)
            CI = CI - CK * Sin(X1)
            If K = 100 Then
                Exit For
            End If
            ' The loop stops when the newest term is within 1e-8 of both partial sums in relative
            ' terms. When CI is exactly zero, only the real part is tested, and at most 100 terms
            ' are summed.
            If CI <> 0.0 Then
                If Abs(CK / CI) <= 1.0E-8 Then
                    GoTo l15
                Else
                    GoTo l13
                End If
            End If
l15:
            If Abs(CK / CR) <= 1.0E-8 Then
                Exit For
            End If
l13:
        Next K
        ' Multiplies by exp(z) = e^x(cos y + i sin y) to form the returned product.
        Dim W1 As Double = Exp(X)
        Dim A As Double = W1 * Sin(Y)

        EC = W1 * Cos(Y) * CR - A * CI
        ES = W1 * Cos(Y) * CI + A * CR
        If (YY < 0.0) Then
            ES = -ES
        End If
        Exit Sub
l20:

        Dim z As Complex = New Complex(X, Y)
        Dim z1 As Complex = New Complex(1.0, 0.0)
        Dim R2 As Complex = New Complex(10.0, 0.0)
        ' Evaluates z + 1/(1 + 1/(z + 2/(1 + 2/(z + …)))) from depth 10 upward; its reciprocal is
        ' exp(z)·E1(z). The depth is fixed and no convergence test is made.
        Dim R1 As Complex = z + R2 / (z1 + R2 / z)
        For K As Integer = 1 To 9
            R2 = New Complex(10 - K, 0.0)
            R1 = z + R2 / (z1 + R2 / R1)
        Next K
        R2 = z1 / R1
        EC = R2.Real
        ES = R2.Imaginary
        If (YY < 0.0) Then
            ES = -ES
        End If
        Exit Sub
l30:

        ' Asymptotic form exp(z)·E1(z) ≈ (1/z)·Σ(−1)^m·m!/z^m. SR holds the negated real part and
        ' SI the imaginary part, so the first term becomes 1/z = e^{−iθ}/r after the sign change
        ' at the end.
        Dim CA As Double = -1.0 / R
        Dim SR As Double = CA * Cos(A0)
        Dim SI As Double = CA * Sin(A0)
        Dim CB As Double
        For M As Integer = 2 To 100
            ' The next term is CB = −CA·(M−1)/r, which carries the m!/r^m growth. The loop also
            ' stops as soon as a term would be larger than the previous one, the truncation point
            ' of the divergent series, or after 100 terms.
            CB = -CA / R * (M - 1)
            If SI <> 0.0 Then
                If Abs(CB / SI) <= -80.0 Then
                    GoTo l35
                Else
                    GoTo l36
                End If
            End If
l35:
            If SR <> 0.0 Then
                If Abs(CB / SR) <= 1.0E-8 Then
                    Exit For
                End If
            End If
l36:
            If Abs(CA) < Abs(CB) Then
                Exit For
            End If
            CA = CB
            SR = SR + CA * Cos(A0 * M)
            SI = SI + CA * Sin(A0 * M)
        Next M
        EC = -SR
        ES = SI
        ' On the negative real axis (angle π), the imaginary part is replaced by −π·e^x, the value
        ' on the upper side of the branch cut.
        If Abs(PI - Abs(A0)) < 1.0E-10 Then
            ES = -PI * Exp(X)
        End If
        If (YY < 0.0) Then
            ES = -ES
        End If
    End Sub

    ''' <summary>
    ''' Returns J_N(X) by Miller's backward recurrence, normalised with J0 + 2ΣJ_{2k} = 1. For |X| ≤
    ''' 2e-5 it uses the two-term series instead. When |N| or |X| is 30000 or more, it appends a
    ''' message to ErrorRcd and returns 0. Negative N uses J_{−n} = (−1)^n·J_n. A0 keeps the sign of
    ''' X, so negative X yields (−1)^N·J_N(|X|) with no extra step.
    ''' </summary>
    Function DJBES_R6(ByVal N, ByVal X)
        ' DJBES = J (X)
        'N

        Dim FA As Double = 1.0#
        Dim FEL As Double = 1.0E-55
        Dim L, J, BJ, [IS] As Integer
        Dim XD, A0, GL, GL0, GN, F, F0, G0, G1, SR, MK, JJ As Double

        L = Abs(N)
        XD = Abs(X)
        If L >= 30000 Then
            GoTo l22
        End If
        If XD - 10.0 >= 0.0 Then
            If XD - 100.0 >= 0.0 Then
                If XD - 30000.0 >= 0.0 Then
                    GoTo l22
                End If
                GoTo l27
            End If
            GoTo l26
        End If
        If XD - 1.0 <= 0.0 Then
            If XD - 2.0E-5 <= 0.0 Then
                GoTo l10
            End If
            GoTo l25
        End If
        GoTo l20
l10:
        A0 = 0.5 * X
        If L = 0 Then
            SR = 1.0 - A0 * A0
        ElseIf XD <= 1.0E-77 Then
            SR = 0.0
        Else
            GL0 = FA
            GL = FA
            ' Builds GL = (x/2)^L/L! and leaves GL0 = L+1, returning 0 early if the value would
            ' underflow; then J_L ≈ GL·(1 − (x/2)²/(L+1)). Example: L = 1 and x = 1e-5 give GL =
            ' 5e-6 and F = 5e-6·(1 − 1.25e-11).
            For J = 1 To L
                If Abs(GL) <= 1.0E-77 * Abs(GL0 / A0) Then
                    SR = 0.0
                    GoTo l60
                End If
                GL = GL * A0 / GL0
                GL0 = GL0 + FA
            Next J
            F = GL * (FA - A0 * A0 / GL0)
            GoTo l50
        End If
        GoTo l60
l20:
        ' IS is the extra starting order above max(L, |X|), and it grows with |X| in each band;
        ' for example, |X| = 5 gives 1.4·5 + 14 = 21.
        [IS] = CInt(1.4 * XD + 14.0)
        GoTo l30
l25:
        [IS] = 14
        GoTo l30
l26:
        [IS] = CInt(0.27 * XD + 27.0)
        GoTo l30
l27:
        [IS] = CInt(0.073 * XD + 47.0)
l30:
        A0 = 2.0 / X
        MK = Max(L, CInt(XD)) + [IS]
        GL0 = 0.0
        GL = 1.0E-75

        G0 = 0.0
        ' An odd start order makes the second step of every pass land on an even order, and the
        ' last pass ends exactly at order 0.
        If (MK Mod 2) = 0 Then MK = MK + 1
        For JJ = 1 To MK Step 2
            BJ = CInt(MK - JJ + 1)
            ' Each pass applies J_{n−1} = (2n/x)·J_n − J_{n+1} twice: first to the odd order BJ,
            ' then to the even order BJ−1, and only the even value is added to G0. F0 keeps the
            ' unnormalised value at order L.
            GN = (BJ + 1) * GL * A0 - GL0
            If (L - BJ) = 0 Then
                F0 = GN
            End If
            BJ = BJ - 1
            GL0 = GL
            GL = GN
            GN = (BJ + 1) * GL * A0 - GL0
            If (L - BJ) = 0 Then
                F0 = GN
            End If
            G0 = G0 + GN
            ' When the sum nears overflow, every live value is scaled by 1e-55. F0 is scaled only
            ' if order L has already been reached; otherwise it is captured later at the new
            ' scale.
            If (Abs(G0) >= 1.0E+55) Then
                GN = GN * FEL
                GL = GL * FEL
                G0 = G0 * FEL
                If (L - BJ) >= 0 Then
                    F0 = F0 * FEL
                End If
            End If
            GL0 = GL
            GL = GN
        Next JJ
        ' G0 counts J0 once, so 2·G0 − J0 gives J0 + 2ΣJ_{2k}, the normalising constant.
        G1 = G0 + G0 - GN
        F = F0 / G1
l50:
        If N >= 0 Then
            SR = F
        ElseIf (L Mod 2) = 0 Then
            SR = F
        Else
            SR = -F
        End If
        GoTo l60
l22:
        ErrorRcd = ErrorRcd & vbCrLf & Space(5) & "THE VALUE OF DJBES IS NOT ACCURATE, N=" & Format(N, "#######") & " , X=" & Format(X, "#######.0000000000000000") & vbCrLf
        SR = 0.0
l60:
        DJBES_R6 = SR
    End Function

    ''' <summary>
    ''' Gets J0, J1 and two sums from a backward recurrence. From these it forms Y0 with the Neumann
    ''' series, Y1 with the Wronskian, and higher orders by forward recurrence. X ≤ 0, or an
    ''' overflow, appends a message to ErrorRcd and returns −1e75; |N| or X of 30000 or more returns
    ''' 0.
    ''' </summary>
    Private Function DYBES_R6(ByVal N, ByVal X)
        'returns Yn (X), n = 0,1..., x positive real number
        Const A = 0.6366197723675814 '  A = 2/PI
        Const EL = 0.5772156649015329
        Const XMAX = 30000.0
        Const EPS = 1.0E-55
        Const SMAX = 1.0E+55
        Dim JA, K As Integer
        Dim KM, SK, AX, R0, R, R2, Q0, Q1, P0, P1, Y0, Y1, YN, YB, XL, XM, XD As Double
        If X <= 0 Then GoTo dybes10
        JA = Abs(N)
        If JA - 30000 >= 0 Then GoTo dybes20
        If X - XMAX >= 0 Then GoTo dybes20
        AX = 2.0 / X
        If X - 100.0 >= 0 Then
            KM = 1.073 * X + 47.0
        ElseIf X - 10.0 >= 0 Then
            KM = 1.27 * X + 28.0
        ElseIf X - 1.0 >= 0 Then
            KM = 2.4 * X + 15.0
        ElseIf X - 0.1 >= 0 Then
            KM = 17.0
        ElseIf X - 2.0E-5 <= 0 Then
            GoTo dybes30
        Else
            KM = 10.0
        End If
        R0 = 0.0
        R = 1.0E-75
        Q0 = 0.0
        Q1 = 0.0
        ' Rounds the start order up to the next multiple of 4 above KM, so each pass covers four
        ' orders and the loop ends exactly at K = 4. For example, X = 5 gives KM = 27 and K = 28;
        ' X = 0.5 gives KM = 17 and K = 20.
        K = CInt(KM + 4.0 - KM Mod 4.0)
        SK = K / 2
        Do
            ' Each pass descends four orders: R2 to K−1, R0 to K−2, R to K−3, then R2 to K−4. SK
            ' equals order/2, so Q1 accumulates J_{2k}/k with + for odd k and − for even k, and Q0
            ' sums the even orders.
            R2 = K * R * AX - R0
            R0 = (K - 1) * R2 * AX - R
            SK = SK - 1
            Q1 = Q1 + R0 / SK
            Q0 = Q0 + R0
            If Abs(Q0) >= SMAX Then
                R2 = R2 * EPS
                R0 = R0 * EPS
                Q0 = Q0 * EPS
                Q1 = Q1 * EPS
            End If
            R = (K - 2) * R0 * AX - R2
            R2 = (K - 3) * R * AX - R0
            If (K - 4) = 0 Then
                Exit Do
            End If
            SK = SK - 1
            Q1 = Q1 - R2 / SK
            Q0 = Q0 + R2
            If Abs(Q0) >= SMAX Then
                R2 = R2 * EPS
                R = R * EPS
                Q0 = Q0 * EPS
                Q1 = Q1 * EPS
            End If
            R0 = R
            R = R2
            K = K - 4
        Loop
        ' Normalises with J0 + 2ΣJ_{2k} = 1; after the last pass, R2 holds J0 and R holds J1.
        Q0 = Q0 + Q0 + R2
        P0 = R2 / Q0
        P1 = R / Q0
        Q1 = Q1 / Q0
        ' Y0 = (2/π)[(γ + ln(x/2))·J0 + 2Σ(−1)^{k+1}·J_{2k}/k], where −Log(AX) equals ln(x/2).
        Y0 = (P0 * (EL - Log(AX)) + Q1 + Q1) * A
        If JA = 0 Then
            GoTo dybes70
        End If
        ' Uses the Wronskian J1·Y0 − J0·Y1 = 2/(πx); 0.5·A·AX equals 2/(πx).
        Y1 = (P1 * Y0 - 0.5 * A * AX) / P0
        If JA - 1 = 0 Then
            GoTo dybes60
        End If
        For M As Integer = 2 To JA
            ' Y_n heads toward −∞ as n grows. Once Y1 is at or below −1e65, the step runs on
            ' values scaled by 1e-10. It stops with an overflow message if the result still
            ' reaches 1e65 in size, and otherwise scales back.
            If Y1 + 1.0E+65 <= 0 Then
                XL = Y1 * 1.0 * 1.0E-10
                YN = (M - 1) * XL * AX - Y0 * 1.0 * 1.0E-10
                If Abs(YN) >= 1.0E+65 Then GoTo dybes40
                YN = YN * 1.0 * 1.0E+10
            Else
                YN = (M - 1) * Y1 * AX - Y0
            End If
            Y0 = Y1
            Y1 = YN
        Next M
        GoTo dybes55
dybes30:
        XL = Log(AX)
        ' For x ≤ 2e-5, leading series terms replace the recurrence: J0 ≈ 1 − (x/2)², J1 ≈ (x/2)(1
        ' − (x/2)²/2), and Y0 uses ln(2/x) plus an (x/2)² correction.
        Y0 = (EL - XL + (XL + 1.0 - EL) / AX ^ 2) * A
        If JA = 0 Then
            GoTo dybes70
        End If
        XM = 1.0 / AX
        P0 = 1.0 - XM * XM
        P1 = (1.0 - 0.5 * XM * XM) * XM
        Y1 = (P1 * Y0 - 0.5 * A * AX) / P0
        If JA - 1 = 0 Then
            GoTo dybes60
        End If
        XD = 149.668025 / CSng(XL)
        ' Orders at or above a bound that depends on ln(2/x) are reported as overflow without
        ' running the recurrence.
        If JA - XD >= 0 Then GoTo dybes40
        For M As Integer = 2 To JA
            YN = (M - 1) * Y1 * AX - Y0
            Y0 = Y1
            Y1 = YN
        Next M
dybes55:
        YB = YN
        GoTo dybes58
dybes60:
        YB = Y1
dybes58:
        ' Negative orders use Y_{−n} = (−1)^n·Y_n.
        If N >= 0 Then
            DYBES_R6 = YB
        ElseIf N Mod 2 = 0 Then
            DYBES_R6 = YB
        Else
            DYBES_R6 = -YB
        End If
        GoTo dybes80
dybes70:
        DYBES_R6 = Y0
        GoTo dybes80
dybes40:
        ErrorRcd = ErrorRcd & vbCrLf & "THE VALUE OF DYBES IS OVERFLOW. N=" & Format(N, "#######") & " , X=" & Format(X, "#######.0000000000000000") & vbCrLf
        DYBES_R6 = -1.0E+75
        GoTo dybes80
dybes10:
        ErrorRcd = ErrorRcd & vbCrLf & "THE ARGUMENT OF DYBES IS INVALID. N=" & Format(N, "#######") & " , X=" & Format(X, "#######.0000000000000000") & vbCrLf
        DYBES_R6 = -1.0E+75
        GoTo dybes80
dybes20:
        ErrorRcd = ErrorRcd & vbCrLf & "THE VALUE OF DYBES IS NOT ACCURATE. N=" & Format(N, "#######") & " , X=" & Format(X, "#######.0000000000000000") & vbCrLf
        DYBES_R6 = 0.0
dybes80:
    End Function


    ''' <summary>
    ''' Runs one wavelength WL through the solver stages. It sets the shared PI constants, forms the
    ''' wave number K = 2π/(WL/MLength) and rebuilds BETA. It then calls SDSUB, WSOLVE, WFORCE,
    ''' MOTION, KOCHIN, DRIFT and CHECK in that order, and prints the elapsed seconds to the debug
    ''' output.
    ''' </summary>
    Sub WPANEL(ByVal WL)
        PI = 3.14159265358979
        PI05 = PI * 0.5
        PI2 = PI * 2
        Dim K As Double = PI2 / (WL / MLength)
        Dim KH As Double = Sqrt(K)
        Dim M00 As Integer = 1
        Dim M0 As Integer
        Dim LMAX As Integer = 0
        Static t1 As DateTime
        Static t2 As DateTime
        Dim span As TimeSpan

        t1 = Now()

        M0 = XP(0)
        NBETA = WAng(0)
        ' BETA is resized to NBETA + 1 entries on every call; index 0 stays unused and headings
        ' are stored from 1. Degrees become radians, so 90 becomes π/2.
        ReDim BETA(NBETA)
        For I As Integer = 1 To NBETA
            If Not SetChk.Sel_Inter = 1 Then
                BETA(I) = WAng(I) / 180 * PI
            Else
                BETA(I) = (WAng(I) - PHeadAng(CCMNum)) / 180 * PI
            End If
        Next I

        SDSUB(M0, LMAX)
        WSOLVE(WL, M0)
        WFORCE(WL, M0, M00)
        MOTION(WL, M00)
        KOCHIN(K, M0, LMAX)
        DRIFT(K, M00)
        CHECK(K, M0, M00)
        t2 = Now()
        span = t2.Subtract(t1)

        Debug.Print("OverAll_" & WL & " : " & span.TotalSeconds.ToString("0.000000"))
    End Sub
End Class
