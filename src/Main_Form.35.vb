' Sums the complex coefficient matrices and right-hand sides of three linear systems band by band,
' then solves them, using helper routines on the owning form. Five accumulation routines each walk
' their own row range from consecutive entries of q. Together they cover rows q(1)+1 to q(6), and
' no row is written by two routines. For each row and each column up to r they add four matrix
' terms to x, y, z and w and weighted terms to aa through ad. Three solver routines then sweep x
' with ab, y with ac and z with ad, so every band must be summed before they run.
Option Strict Off
Option Explicit On
Imports System.Math
Imports VB = Microsoft.VisualBasic
Imports System.Threading
Imports System.Numerics

Partial Public Class Main_Form
    Inherits System.Windows.Forms.Form
#Region "Subroutines, Class 2 - Proprity codes"
    Partial Friend Class c

        ''' <summary>
        ''' Shared state filled by the caller. n goes to every coefficient routine, v is the
        ''' threshold for the solve checks, q holds the band boundaries, r is the column count for j
        ''' and u goes to ZSWEEP. Every array is added to in place, so its starting values carry
        ''' into the sums, and running a routine twice doubles its band's contribution.
        ''' </summary>
        Public n, v As Double, q() As Integer, r As Object, u As Integer, w(,) As Complex, x(,) As Complex, y(,) As Complex, z(,) As Complex, aa(,) As Complex, ab(,) As Complex, ac(,) As Complex, ad(,) As Complex
        ''' <summary>
        ''' Owning form: supplies the coefficient routines, VNDS weights, ZSWEEP, MXP, the
        ''' cancellation flag and ErrorRcd.
        ''' </summary>
        Public ae As Main_Form

        ''' <summary>
        ''' Adds the terms for rows q(1)+1 through q(2). For example, q(1)=0, q(2)=12 and r=4 give
        ''' 48 calls, while q(2)&lt;=q(1) gives none. j is an Object, so the loop runs late bound
        ''' and CInt turns j into an array index.
        ''' </summary>
        Public Sub ah()
            Dim k As Integer
            Dim j As Object
            Dim dp1, dp2, dp3, dp4, px1, px2, px3, px4 As Complex
            For k = q(1) + 1 To q(2)
                For j = 1 To r

                    ' After this call, px1 to px4 are added to the matrices. dp1 to dp4 are
                    ' weighted by VNDS: dp1 by entries 1 and 5, dp2 by 2 and 4, dp3 by 3, and dp4
                    ' by 6.
                    ae.GGNCAL_R2(k, j, n, dp1, dp2, dp3, dp4, px1, px2, px3, px4)
                    x(k, CInt((j))) = x(k, CInt((j))) + px1
                    y(k, CInt((j))) = y(k, CInt((j))) + px2
                    z(k, CInt((j))) = z(k, CInt((j))) + px3
                    w(k, CInt((j))) = w(k, CInt((j))) + px4
                    '      DYNAMIC PRESSARE (ROTN) FOR N>=2  AND ALL J
                    ab(k, 1) = ab(k, 1) + dp1 * ae.VNDS(1, CInt((j)))
                    ac(k, 1) = ac(k, 1) + dp2 * ae.VNDS(2, CInt((j)))
                    ad(k, 1) = ad(k, 1) + dp3 * ae.VNDS(3, CInt((j)))
                    '      DYNAMIC PRESSARE (TRANS) FOR N>=2  AND ALL J
                    ac(k, 2) = ac(k, 2) + dp2 * ae.VNDS(4, CInt((j)))
                    ab(k, 2) = ab(k, 2) + dp1 * ae.VNDS(5, CInt((j)))
                    ' Only column 2 of aa is built by these routines.
                    aa(k, 2) = aa(k, 2) + dp4 * ae.VNDS(6, CInt((j)))
                    ' Cancellation is checked after every (k, j) term. An exit leaves this band
                    ' partly summed: earlier rows are complete and row k is summed only up to
                    ' column j.
                    If ae.BackgroundWorker1.CancellationPending = True Then Exit Sub
                Next j
            Next k
        End Sub

        ''' <summary>
        ''' Same sums for rows q(2)+1 through q(3), using GGNCAL_R3.
        ''' </summary>
        Public Sub ai()
            Dim k As Integer
            Dim j As Object
            Dim dp1, dp2, dp3, dp4, px1, px2, px3, px4 As Complex
            For k = q(2) + 1 To q(3)
                For j = 1 To r

                    ae.GGNCAL_R3(k, j, n, dp1, dp2, dp3, dp4, px1, px2, px3, px4)
                    x(k, CInt((j))) = x(k, CInt((j))) + px1
                    y(k, CInt((j))) = y(k, CInt((j))) + px2
                    z(k, CInt((j))) = z(k, CInt((j))) + px3
                    w(k, CInt((j))) = w(k, CInt((j))) + px4
                    '      DYNAMIC PRESSARE (ROTN) FOR N>=2  AND ALL J
                    ab(k, 1) = ab(k, 1) + dp1 * ae.VNDS(1, CInt((j)))
                    ac(k, 1) = ac(k, 1) + dp2 * ae.VNDS(2, CInt((j)))
                    ad(k, 1) = ad(k, 1) + dp3 * ae.VNDS(3, CInt((j)))
                    '      DYNAMIC PRESSARE (TRANS) FOR N>=2  AND ALL J
                    ac(k, 2) = ac(k, 2) + dp2 * ae.VNDS(4, CInt((j)))
                    ab(k, 2) = ab(k, 2) + dp1 * ae.VNDS(5, CInt((j)))
                    aa(k, 2) = aa(k, 2) + dp4 * ae.VNDS(6, CInt((j)))
                    If ae.BackgroundWorker1.CancellationPending = True Then Exit Sub
                Next j
            Next k
        End Sub

        ''' <summary>
        ''' Same sums for rows q(3)+1 through q(4), using GGNCAL_R4.
        ''' </summary>
        Public Sub aj()
            Dim k As Integer
            Dim j As Object
            Dim dp1, dp2, dp3, dp4, px1, px2, px3, px4 As Complex
            For k = q(3) + 1 To q(4)
                For j = 1 To r

                    ae.GGNCAL_R4(k, j, n, dp1, dp2, dp3, dp4, px1, px2, px3, px4)
                    x(k, CInt((j))) = x(k, CInt((j))) + px1
                    y(k, CInt((j))) = y(k, CInt((j))) + px2
                    z(k, CInt((j))) = z(k, CInt((j))) + px3
                    w(k, CInt((j))) = w(k, CInt((j))) + px4
                    '      DYNAMIC PRESSARE (ROTN) FOR N>=2  AND ALL J
                    ab(k, 1) = ab(k, 1) + dp1 * ae.VNDS(1, CInt((j)))
                    ac(k, 1) = ac(k, 1) + dp2 * ae.VNDS(2, CInt((j)))
                    ad(k, 1) = ad(k, 1) + dp3 * ae.VNDS(3, CInt((j)))
                    '      DYNAMIC PRESSARE (TRANS) FOR N>=2  AND ALL J
                    ac(k, 2) = ac(k, 2) + dp2 * ae.VNDS(4, CInt((j)))
                    ab(k, 2) = ab(k, 2) + dp1 * ae.VNDS(5, CInt((j)))
                    aa(k, 2) = aa(k, 2) + dp4 * ae.VNDS(6, CInt((j)))
                    If ae.BackgroundWorker1.CancellationPending = True Then Exit Sub
                Next j
            Next k
        End Sub

        ''' <summary>
        ''' Same sums for rows q(4)+1 through q(5), using GGNCAL_R5.
        ''' </summary>
        Public Sub ak()
            Dim k As Integer
            Dim j As Object
            Dim dp1, dp2, dp3, dp4, px1, px2, px3, px4 As Complex
            For k = q(4) + 1 To q(5)
                For j = 1 To r

                    ae.GGNCAL_R5(k, j, n, dp1, dp2, dp3, dp4, px1, px2, px3, px4)
                    x(k, CInt((j))) = x(k, CInt((j))) + px1
                    y(k, CInt((j))) = y(k, CInt((j))) + px2
                    z(k, CInt((j))) = z(k, CInt((j))) + px3
                    w(k, CInt((j))) = w(k, CInt((j))) + px4
                    '      DYNAMIC PRESSARE (ROTN) FOR N>=2  AND ALL J
                    ab(k, 1) = ab(k, 1) + dp1 * ae.VNDS(1, CInt((j)))
                    ac(k, 1) = ac(k, 1) + dp2 * ae.VNDS(2, CInt((j)))
                    ad(k, 1) = ad(k, 1) + dp3 * ae.VNDS(3, CInt((j)))
                    '      DYNAMIC PRESSARE (TRANS) FOR N>=2  AND ALL J
                    ac(k, 2) = ac(k, 2) + dp2 * ae.VNDS(4, CInt((j)))
                    ab(k, 2) = ab(k, 2) + dp1 * ae.VNDS(5, CInt((j)))
                    aa(k, 2) = aa(k, 2) + dp4 * ae.VNDS(6, CInt((j)))
                    If ae.BackgroundWorker1.CancellationPending = True Then Exit Sub
                Next j
            Next k
        End Sub

        ''' <summary>
        ''' Same sums for rows q(5)+1 through q(6), using GGNCAL_R6.
        ''' </summary>
        Public Sub al()
            Dim k As Integer
            Dim j As Object
            Dim dp1, dp2, dp3, dp4, px1, px2, px3, px4 As Complex
            For k = q(5) + 1 To q(6)
                For j = 1 To r

                    ae.GGNCAL_R6(k, j, n, dp1, dp2, dp3, dp4, px1, px2, px3, px4)
                    x(k, CInt((j))) = x(k, CInt((j))) + px1
                    y(k, CInt((j))) = y(k, CInt((j))) + px2
                    z(k, CInt((j))) = z(k, CInt((j))) + px3
                    w(k, CInt((j))) = w(k, CInt((j))) + px4
                    '      DYNAMIC PRESSARE (ROTN) FOR N>=2  AND ALL J
                    ab(k, 1) = ab(k, 1) + dp1 * ae.VNDS(1, CInt((j)))
                    ac(k, 1) = ac(k, 1) + dp2 * ae.VNDS(2, CInt((j)))
                    ad(k, 1) = ad(k, 1) + dp3 * ae.VNDS(3, CInt((j)))
                    '      DYNAMIC PRESSARE (TRANS) FOR N>=2  AND ALL J
                    ac(k, 2) = ac(k, 2) + dp2 * ae.VNDS(4, CInt((j)))
                    ab(k, 2) = ab(k, 2) + dp1 * ae.VNDS(5, CInt((j)))
                    aa(k, 2) = aa(k, 2) + dp4 * ae.VNDS(6, CInt((j)))
                    If ae.BackgroundWorker1.CancellationPending = True Then Exit Sub
                Next j
            Next k
        End Sub

        ''' <summary>
        ''' Solves the system in x against ab; both were built from the px1 and dp1 terms.
        ''' </summary>
        Public Sub am()
            '          GAUSSIAN ELIMINATION ON SYMMETRIC, BLOCK-TRIDIAGONAL SYSTEM
            ae.ZSWEEP(ae.MXP, r, x, ab, u, v)

            ' After the sweep, a first entry of x smaller in magnitude than v counts as
            ' unsolvable. The message is appended to ErrorRcd instead of raised, and the method
            ' returns normally.
            If System.Numerics.Complex.Abs(x(1, 1)) < v Then ae.ErrorRcd = ae.ErrorRcd + Space(30) + "*** ERROR *** SIMULTANEOUS EQUATION FOR (SURGE,PITCH) WAS UNSOLVABLE" & vbCrLf & vbCrLf
        End Sub

        Public Sub an()
            ' Waits 100 ms before sweeping, while ao waits 200 ms, so when the three solvers start
            ' together their sweeps begin staggered.
            Threading.Thread.Sleep(100)

            ' Pairs y with ac, both built from the px2 and dp2 terms.
            ae.ZSWEEP(ae.MXP, r, y, ac, u, v)

            If System.Numerics.Complex.Abs(y(1, 1)) < v Then ae.ErrorRcd = ae.ErrorRcd + Space(30) + "*** ERROR *** SIMULTANEOUS EQUATION FOR (SWAY, ROLL) WAS UNSOLVABLE" & vbCrLf & vbCrLf
        End Sub

        Public Sub ao()
            Threading.Thread.Sleep(200)
            ' Pairs z with ad, both built from the px3 and dp3 terms; w and aa are summed but not
            ' swept in this class.
            ae.ZSWEEP(ae.MXP, r, z, ad, u, v)

            If System.Numerics.Complex.Abs(z(1, 1)) < v Then ae.ErrorRcd = ae.ErrorRcd + Space(30) + "*** ERROR *** SIMULTANEOUS EQUATION FOR (HEAVE) WAS UNSOLVABLE" & vbCrLf & vbCrLf
        End Sub

    End Class

    Partial Friend Class d

    End Class

#End Region

End Class
