' Fills eight coefficient tables on the form by calling SDNEW_R6 for each target point K and each
' four-cornered element I, summing four sign-flipped copies of the point. MainAxes draws
' horizontal and vertical lines on a Graphics surface. MathPic supplies hyperbolic functions,
' 1-based min/max and threshold search over Single arrays, and fills RM with a rotation from three
' angles. The table routine reads all point and corner data through ar, so ar, ap and aq must be
' set before it runs.
Option Strict Off
Option Explicit On

Partial Public Class Main_Form
    Inherits System.Windows.Forms.Form

    Partial Friend Class d

        Public ap() As Integer
        Public aq As Object
        Public ar As Main_Form

        Public Sub FillInfluence()

            Dim T1, N1 As Double
            Dim I As Object
            Dim V1, V2, V3, I1, J1, J2, V7, V8 As Double
            Dim XZ2(4), YZ2(4), ZZ2(4) As Double
            Dim K, M, YC, XC As Integer
            ' Only rows ap(5)+1 through ap(6) are rebuilt, over columns 1 to aq; each cell is
            ' zeroed before its four contributions are summed.
            For K = ap(5) + 1 To ap(6)
                For I = 1 To aq
                    ar.SX(K, I) = 0.0
                    ar.SY(K, I) = 0.0
                    ar.SZ(K, I) = 0.0
                    ar.SN(K, I) = 0.0
                    ar.DX(K, I) = 0.0
                    ar.DY(K, I) = 0.0
                    ar.DZ(K, I) = 0.0
                    ar.DN(K, I) = 0.0
                    For M = 1 To 4
                        XZ2(M) = ar.XQ(CInt(ar.L(I, M)))
                        YZ2(M) = ar.YQ(CInt(ar.L(I, M)))
                        ZZ2(M) = ar.ZQ(CInt(ar.L(I, M)))
                    Next
                    ' V2 ends as 1, so x is never mirrored; V1 becomes 1 then -1 across YC, and V3
                    ' becomes 1 then -1 across XC, giving the points (x,±y,±z).
                    V2 = -1.0
                    V2 = -V2
                    V1 = -1.0
                    For YC = 1 To 2
                        V1 = -V1
                        V3 = -1.0
                        V7 = 0.0 : V8 = 0.0
                        For XC = 1 To 2
                            V3 = -V3
                            I1 = V2 * ar.XP(K)
                            J1 = V1 * ar.YP(K)
                            J2 = V3 * ar.ZP(K)
                            ar.SDNEW_R6(I1, J1, J2, XZ2, YZ2, ZZ2, N1, T1)
                            ' On the diagonal (K = I), only the unmirrored point (YC = XC = 1) has
                            ' its T1 replaced by -PI2 instead of the value SDNEW_R6 gave.
                            If K = I And YC * XC = 1 Then T1 = -ar.PI2
                            ' SZ and DZ subtract with no sign factor, while SY, SN, DY and DN are
                            ' weighted by the y sign V1. For example, at YC=2, XC=1, SY gains +N1
                            ' while SZ gains -N1.
                            ar.SX(K, I) = ar.SX(K, I) - N1 * V2 : ar.SY(K, I) = ar.SY(K, I) - N1 * V1 : ar.SZ(K, I) = ar.SZ(K, I) - N1
                            ar.SN(K, I) = ar.SN(K, I) - N1 * V2 * V1
                            ar.DX(K, I) = ar.DX(K, I) - T1 * V2 : ar.DY(K, I) = ar.DY(K, I) - T1 * V1
                            ar.DZ(K, I) = ar.DZ(K, I) - T1 : ar.DN(K, I) = ar.DN(K, I) - T1 * V2 * V1
                            V7 = V7 + N1 : V8 = V8 + T1
                        Next
                    Next
                Next I
            Next K
        End Sub
    End Class

End Class

Public Class MainAxes
    Sub XAxes(ByVal g As Graphics, ByVal Pen As Pen, ByVal s As Single, ByVal f As Single)

        ' Horizontal line at height f, from x=0 to x=s.
        g.DrawLine(Pen, 0, f, s, f)
    End Sub

    Sub YAxes(ByVal g As Graphics, ByVal Pen As Pen, ByVal s As Single, ByVal f As Single)
        ' Vertical line at x=s, from y=0 to y=f.
        g.DrawLine(Pen, s, 0, s, f)
    End Sub
End Class

Public Class MathPic

    Function atan(ByVal p As Double) As Double
        atan = Math.Atan(p)
    End Function

    Public Function sinh(ByVal p As Double) As Double
        ' Built from exponentials, so a large |p| overflows to infinity.
        sinh = (Math.Exp(p) - Math.Exp(-p)) / 2
    End Function

    Function cosh(ByVal p As Double) As Double
        cosh = (Math.Exp(p) + Math.Exp(-p)) / 2
    End Function

    Function tanh(ByVal p As Double) As Double
        tanh = Math.Tanh(p)
    End Function

    ''' <summary>
    ''' Scans indexes 1 through ND, so element 0 is ignored; Min works the same way.
    ''' </summary>
    Public Function Max(ByVal Values() As Single, ByVal ND As Double) As Double
        Dim I As Integer
        Max = Values(1)
        For I = 1 To ND
            If Max < Values(I) Then Max = Values(I)
        Next
    End Function

    Public Function Min(ByVal Values() As Single, ByVal ND As Double) As Double
        Dim I As Integer
        Min = Values(1)
        For I = 1 To ND
            If Min > Values(I) Then Min = Values(I)
        Next
    End Function

    ''' <summary>
    ''' Returns the first index from 1 where the test stops: "lt" stops above WFM, "gt" below it,
    ''' "=" on equality, and any other Str returns 1. With no match it returns WLine.Length, one
    ''' past the last index. Example: WLine {0,1,3,5}, "lt", WFM 2 gives 2.
    ''' </summary>
    Public Function Find(ByVal WLine() As Single, ByVal Str As String, ByVal WFM As Double) As Integer

        Dim I, TAB As Integer
        TAB = WLine.Length
        I = 0
        Do
            I = I + 1
            If I = TAB Then Exit Do
            If Str = "lt" Then
                If WLine(I) > WFM Then Exit Do
            ElseIf Str = "gt" Then
                If WLine(I) < WFM Then Exit Do
            ElseIf Str = "=" Then
                If WLine(I) = WFM Then Exit Do
            Else : Exit Do
            End If
        Loop
        Find = I
    End Function
    ''' <summary>
    ''' Fills RM with a 3x3 rotation from angles X, Y, Z in radians, with RM(2,0) equal to sin Y;
    ''' all zero angles give the identity.
    ''' </summary>
    Sub MatrixBuild(ByVal X As Double, ByVal Y As Double, ByVal Z As Double)
        Dim A1, B1, C1, D1, E1, F1 As Object
        A1 = Math.Sin(X) : B1 = Math.Cos(X) : C1 = Math.Sin(Y) : D1 = Math.Cos(Y) : E1 = Math.Sin(Z) : F1 = Math.Cos(Z)
        RM(0, 0) = F1 * D1
        RM(0, 1) = F1 * (-C1) * (-A1) + E1 * B1 : RM(0, 2) = F1 * (-C1) * B1 + E1 * A1
        RM(1, 0) = -E1 * D1 : RM(1, 1) = -E1 * (-C1) * (-A1) + F1 * B1
        RM(1, 2) = -E1 * (-C1) * B1 + F1 * A1 : RM(2, 0) = C1
        RM(2, 1) = D1 * (-A1) : RM(2, 2) = D1 * B1

    End Sub


End Class
