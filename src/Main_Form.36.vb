' Fills eight matrices held on ar for every pair of a row point BJ and a column entry BK, whose
' four corners come from ar.L. The SX, SY, SZ and SN matrices are built from S, and DX, DY, DZ and
' DN from T. Rows are split into five consecutive bands bounded by ap(1) through ap(5), and each
' of the five subs fills one band through its own SDNEW routine, so the shown loops write disjoint
' rows. For each pair the row point is mirrored through four sign combinations, and the four
' results are added into the matrices with sign weights. On the diagonal, the unmirrored point's T
' is replaced by a fixed value.
Partial Public Class Main_Form
    Inherits Form

    Partial Friend Class d
        ''' <summary>
        ''' Handles rows 1 through ap(1); if ap(1) is below 1 the loop body never runs and no row is
        ''' touched. Columns run 1 to aq, so every matrix needs room for aq columns in each row.
        ''' </summary>
        Public Sub at()
            Dim XSign As Double, BB As Double, BC As Double, T As Double, S As Double
            Dim BD As Double, BE As Double, BF As Double, SumS As Double, SumT As Double, TA(4) As Double, TB(4) As Double, TC(4) As Double
            For BJ = 1 To ap(1)
                For BK = 1 To aq
                    ' Every cell is reset before accumulating, so a rerun replaces old values
                    ' rather than adding to them.
                    ar.SX(BJ, BK) = 0
                    ar.SY(BJ, BK) = 0
                    ar.SZ(BJ, BK) = 0
                    ar.SN(BJ, BK) = 0
                    ar.DX(BJ, BK) = 0
                    ar.DY(BJ, BK) = 0
                    ar.DZ(BJ, BK) = 0
                    ar.DN(BJ, BK) = 0
                    ' L(BK, 1..4) gives the node numbers of BK's four corners; their coordinates
                    ' are copied into slots 1 to 4 of TA, TB and TC (slot 0 is unused) for the
                    ' SDNEW call.
                    For BL = 1 To 4
                        TA(BL) = ar.XQ(ar.L(BK, BL))
                        TB(BL) = ar.YQ(ar.L(BK, BL))
                        TC(BL) = ar.ZQ(ar.L(BK, BL))
                    Next
                    ' XSign ends at 1 and stays there, so the x coordinate of the point is never
                    ' mirrored; only y and z change sign below.
                    XSign = -1 : XSign = -XSign
                    BB = -1
                    ' BB becomes 1 on the first pass and -1 on the second; inside, BC likewise
                    ' becomes 1 then -1, so the four inner steps use (BB, BC) = (1,1), (1,-1),
                    ' (-1,1), (-1,-1).
                    For BL = 1 To 2 : BB = -BB : BC = -1
                        SumS = 0 : SumT = 0
                        For BM = 1 To 2 : BC = -BC
                            ' The point (XP, YP, ZP) of row BJ is mirrored in y by BB and in z by
                            ' BC; for example YP=2 and ZP=3 on the third step give BD=XP, BE=-2,
                            ' BF=3.
                            BD = XSign * ar.XP(BJ) : BE = BB * ar.YP(BJ) : BF = BC * ar.ZP(BJ)
                            ' The S and T read after this call are this image point's results
                            ' against BK's four corners.
                            ar.SDNEW(BD, BE, BF, TA, TB, TC, S, T)
                            ' Only the first step, with the unmirrored point, satisfies BL*BM=1,
                            ' so on the diagonal only that image's T becomes -ar.PI2; the other
                            ' three images keep their computed T.
                            If ((BJ = BK) And (BL * BM = 1)) Then T = -ar.PI2

                            ' The weights use XSign and BB but not BC. With S values s1..s4 for
                            ' the four steps, SZ ends at -(s1+s2+s3+s4) and SY at -(s1+s2-s3-s4);
                            ' because XSign is 1, SX equals SZ and SN equals SY.
                            ar.SX(BJ, BK) = ar.SX(BJ, BK) - S * XSign
                            ar.SY(BJ, BK) = ar.SY(BJ, BK) - S * BB
                            ar.SZ(BJ, BK) = ar.SZ(BJ, BK) - S
                            ar.SN(BJ, BK) = ar.SN(BJ, BK) - S * XSign * BB

                            ' The T sums follow the same sign pattern as the S sums, with any
                            ' diagonal override already in T.
                            ar.DX(BJ, BK) = ar.DX(BJ, BK) - T * XSign
                            ar.DY(BJ, BK) = ar.DY(BJ, BK) - T * BB
                            ar.DZ(BJ, BK) = ar.DZ(BJ, BK) - T
                            ar.DN(BJ, BK) = ar.DN(BJ, BK) - T * XSign * BB
                            SumS = SumS + S : SumT = SumT + T
                        Next
                    Next
                Next
            Next
        End Sub
        ''' <summary>
        ''' Same procedure as at, for rows ap(1)+1 through ap(2). The five bands tile the rows
        ''' without gap or overlap only when ap(1) to ap(5) do not decrease; an empty band leaves
        ''' its rows untouched.
        ''' </summary>
        Public Sub au()
            Dim XSign As Double, BB As Double, BC As Double, T As Double, S As Double
            Dim BD As Double, BE As Double, BF As Double, SumS As Double, SumT As Double, TA(4) As Double, TB(4) As Double, TC(4) As Double
            For BJ = ap(1) + 1 To ap(2)
                For BK = 1 To aq
                    ar.SX(BJ, BK) = 0
                    ar.SY(BJ, BK) = 0
                    ar.SZ(BJ, BK) = 0
                    ar.SN(BJ, BK) = 0
                    ar.DX(BJ, BK) = 0
                    ar.DY(BJ, BK) = 0
                    ar.DZ(BJ, BK) = 0
                    ar.DN(BJ, BK) = 0
                    For BL = 1 To 4
                        TA(BL) = ar.XQ(ar.L(BK, BL))
                        TB(BL) = ar.YQ(ar.L(BK, BL))
                        TC(BL) = ar.ZQ(ar.L(BK, BL))
                    Next
                    XSign = -1 : XSign = -XSign
                    BB = -1
                    For BL = 1 To 2 : BB = -BB : BC = -1
                        SumS = 0 : SumT = 0
                        For BM = 1 To 2 : BC = -BC
                            BD = XSign * ar.XP(BJ) : BE = BB * ar.YP(BJ) : BF = BC * ar.ZP(BJ)
                            ' Calling SDNEW_R2 here instead of SDNEW is the only difference from
                            ' at; the reset, mirroring, diagonal override and weights are
                            ' identical.
                            ar.SDNEW_R2(BD, BE, BF, TA, TB, TC, S, T)
                            ' The diagonal test compares BJ with BK directly, so row and column
                            ' numbers share one numbering; in this band it fires only for BK
                            ' between ap(1)+1 and ap(2).
                            If ((BJ = BK) And (BL * BM = 1)) Then T = -ar.PI2

                            ar.SX(BJ, BK) = ar.SX(BJ, BK) - S * XSign
                            ar.SY(BJ, BK) = ar.SY(BJ, BK) - S * BB
                            ar.SZ(BJ, BK) = ar.SZ(BJ, BK) - S
                            ar.SN(BJ, BK) = ar.SN(BJ, BK) - S * XSign * BB

                            ar.DX(BJ, BK) = ar.DX(BJ, BK) - T * XSign
                            ar.DY(BJ, BK) = ar.DY(BJ, BK) - T * BB
                            ar.DZ(BJ, BK) = ar.DZ(BJ, BK) - T
                            ar.DN(BJ, BK) = ar.DN(BJ, BK) - T * XSign * BB
                            SumS = SumS + S : SumT = SumT + T
                        Next
                    Next
                Next
            Next
        End Sub
        ''' <summary>
        ''' Third band, rows ap(2)+1 through ap(3), with the same reset, mirroring and accumulation
        ''' as the other bands.
        ''' </summary>
        Public Sub av()
            Dim XSign As Double, BB As Double, BC As Double, T As Double, S As Double
            Dim BD As Double, BE As Double, BF As Double, SumS As Double, SumT As Double, TA(4) As Double, TB(4) As Double, TC(4) As Double
            For BJ = ap(2) + 1 To ap(3)
                For BK = 1 To aq
                    ar.SX(BJ, BK) = 0
                    ar.SY(BJ, BK) = 0
                    ar.SZ(BJ, BK) = 0
                    ar.SN(BJ, BK) = 0
                    ar.DX(BJ, BK) = 0
                    ar.DY(BJ, BK) = 0
                    ar.DZ(BJ, BK) = 0
                    ar.DN(BJ, BK) = 0
                    For BL = 1 To 4
                        TA(BL) = ar.XQ(ar.L(BK, BL))
                        TB(BL) = ar.YQ(ar.L(BK, BL))
                        TC(BL) = ar.ZQ(ar.L(BK, BL))
                    Next
                    XSign = -1 : XSign = -XSign
                    BB = -1
                    For BL = 1 To 2 : BB = -BB : BC = -1
                        SumS = 0 : SumT = 0
                        For BM = 1 To 2 : BC = -BC
                            BD = XSign * ar.XP(BJ) : BE = BB * ar.YP(BJ) : BF = BC * ar.ZP(BJ)
                            ' SDNEW_R3 is the only call that differs from the other bands.
                            ar.SDNEW_R3(BD, BE, BF, TA, TB, TC, S, T)
                            If ((BJ = BK) And (BL * BM = 1)) Then T = -ar.PI2

                            ar.SX(BJ, BK) = ar.SX(BJ, BK) - S * XSign
                            ar.SY(BJ, BK) = ar.SY(BJ, BK) - S * BB
                            ar.SZ(BJ, BK) = ar.SZ(BJ, BK) - S
                            ar.SN(BJ, BK) = ar.SN(BJ, BK) - S * XSign * BB

                            ar.DX(BJ, BK) = ar.DX(BJ, BK) - T * XSign
                            ar.DY(BJ, BK) = ar.DY(BJ, BK) - T * BB
                            ar.DZ(BJ, BK) = ar.DZ(BJ, BK) - T
                            ar.DN(BJ, BK) = ar.DN(BJ, BK) - T * XSign * BB
                            SumS = SumS + S : SumT = SumT + T
                        Next
                    Next
                Next
            Next
        End Sub
        ''' <summary>
        ''' Fourth band, rows ap(3)+1 through ap(4).
        ''' </summary>
        Public Sub aw()
            Dim XSign As Double, BB As Double, BC As Double, T As Double, S As Double
            Dim BD As Double, BE As Double, BF As Double, SumS As Double, SumT As Double, TA(4) As Double, TB(4) As Double, TC(4) As Double
            For BJ = ap(3) + 1 To ap(4)
                For BK = 1 To aq
                    ar.SX(BJ, BK) = 0
                    ar.SY(BJ, BK) = 0
                    ar.SZ(BJ, BK) = 0
                    ar.SN(BJ, BK) = 0
                    ar.DX(BJ, BK) = 0
                    ar.DY(BJ, BK) = 0
                    ar.DZ(BJ, BK) = 0
                    ar.DN(BJ, BK) = 0
                    For BL = 1 To 4
                        TA(BL) = ar.XQ(ar.L(BK, BL))
                        TB(BL) = ar.YQ(ar.L(BK, BL))
                        TC(BL) = ar.ZQ(ar.L(BK, BL))
                    Next
                    XSign = -1 : XSign = -XSign
                    BB = -1
                    For BL = 1 To 2 : BB = -BB : BC = -1
                        SumS = 0 : SumT = 0
                        For BM = 1 To 2 : BC = -BC
                            BD = XSign * ar.XP(BJ) : BE = BB * ar.YP(BJ) : BF = BC * ar.ZP(BJ)
                            ' Uses SDNEW_R4 for this band; the S and T it leaves are combined
                            ' exactly as in the others.
                            ar.SDNEW_R4(BD, BE, BF, TA, TB, TC, S, T)
                            If ((BJ = BK) And (BL * BM = 1)) Then T = -ar.PI2

                            ar.SX(BJ, BK) = ar.SX(BJ, BK) - S * XSign
                            ar.SY(BJ, BK) = ar.SY(BJ, BK) - S * BB
                            ar.SZ(BJ, BK) = ar.SZ(BJ, BK) - S
                            ar.SN(BJ, BK) = ar.SN(BJ, BK) - S * XSign * BB

                            ar.DX(BJ, BK) = ar.DX(BJ, BK) - T * XSign
                            ar.DY(BJ, BK) = ar.DY(BJ, BK) - T * BB
                            ar.DZ(BJ, BK) = ar.DZ(BJ, BK) - T
                            ar.DN(BJ, BK) = ar.DN(BJ, BK) - T * XSign * BB
                            SumS = SumS + S : SumT = SumT + T
                        Next
                    Next
                Next
            Next
        End Sub
        ''' <summary>
        ''' Fifth band, rows ap(4)+1 through ap(5); rows above ap(5) are not filled by any of these
        ''' subs.
        ''' </summary>
        Public Sub ax()
            Dim XSign As Double, BB As Double, BC As Double, T As Double, S As Double
            Dim BD As Double, BE As Double, BF As Double, SumS As Double, SumT As Double, TA(4) As Double, TB(4) As Double, TC(4) As Double
            For BJ = ap(4) + 1 To ap(5)
                For BK = 1 To aq
                    ar.SX(BJ, BK) = 0
                    ar.SY(BJ, BK) = 0
                    ar.SZ(BJ, BK) = 0
                    ar.SN(BJ, BK) = 0
                    ar.DX(BJ, BK) = 0
                    ar.DY(BJ, BK) = 0
                    ar.DZ(BJ, BK) = 0
                    ar.DN(BJ, BK) = 0
                    For BL = 1 To 4
                        TA(BL) = ar.XQ(ar.L(BK, BL))
                        TB(BL) = ar.YQ(ar.L(BK, BL))
                        TC(BL) = ar.ZQ(ar.L(BK, BL))
                    Next
                    XSign = -1 : XSign = -XSign
                    BB = -1
                    For BL = 1 To 2 : BB = -BB : BC = -1
                        SumS = 0 : SumT = 0
                        For BM = 1 To 2 : BC = -BC
                            BD = XSign * ar.XP(BJ) : BE = BB * ar.YP(BJ) : BF = BC * ar.ZP(BJ)
                            ' SDNEW_R5 serves this band.
                            ar.SDNEW_R5(BD, BE, BF, TA, TB, TC, S, T)
                            ' As in every band, BK runs only up to aq, so the override can apply
                            ' only when BJ is no greater than aq.
                            If ((BJ = BK) And (BL * BM = 1)) Then T = -ar.PI2

                            ar.SX(BJ, BK) = ar.SX(BJ, BK) - S * XSign
                            ar.SY(BJ, BK) = ar.SY(BJ, BK) - S * BB
                            ar.SZ(BJ, BK) = ar.SZ(BJ, BK) - S
                            ar.SN(BJ, BK) = ar.SN(BJ, BK) - S * XSign * BB

                            ar.DX(BJ, BK) = ar.DX(BJ, BK) - T * XSign
                            ar.DY(BJ, BK) = ar.DY(BJ, BK) - T * BB
                            ar.DZ(BJ, BK) = ar.DZ(BJ, BK) - T
                            ar.DN(BJ, BK) = ar.DN(BJ, BK) - T * XSign * BB
                            SumS = SumS + S : SumT = SumT + T
                        Next
                    Next
                Next
            Next
        End Sub
    End Class

End Class
