' Members that the issues naming them write for real; each stands here meanwhile so that the
' program builds. This file goes when those issues are done.
Partial Public Class Main_Form

    Sub Interaction_Forc_Cal()
        Throw New NotImplementedException("Interaction_Forc_Cal")
    End Sub

    Sub Mori_AbsVel2(ByVal WL, ByVal B33, ByVal A33, ByVal F3, ByVal VO, ByRef Heave)
        Throw New NotImplementedException("Mori_AbsVel2")
    End Sub

End Class
