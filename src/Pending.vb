' Members that the issues naming them write for real; each stands here meanwhile so that the
' program builds. This file goes when those issues are done.
Partial Public Class Main_Form

    Sub WSOLVE(ByVal WL, ByVal M0)
        Throw New NotImplementedException("WSOLVE")
    End Sub

    Sub WFORCE(ByVal WL, ByVal M0, ByVal M00)
        Throw New NotImplementedException("WFORCE")
    End Sub

    Sub ZSWEEP(ByVal MXP, ByVal N, ByRef A, ByRef B, ByVal NRHS, ByVal EPS)
        Throw New NotImplementedException("ZSWEEP")
    End Sub

    Sub Interaction_Forc_Cal()
        Throw New NotImplementedException("Interaction_Forc_Cal")
    End Sub

    Sub Mori_AbsVel2(ByVal WL, ByVal B33, ByVal A33, ByVal F3, ByVal VO, ByRef Heave)
        Throw New NotImplementedException("Mori_AbsVel2")
    End Sub

End Class
