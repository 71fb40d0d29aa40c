' Reads per-model result text files from the folder FolderAdd\Model_<Bn>, copies their numbers
' into shared arrays (IntMotAmp, IntMotPhs, Mor_Damp), writes the interaction-motion tables to the
' sheet Wsh, and solves the six motion equations for one wave length. Wlength and WAng keep their
' count at index 0 and their values from index 1, and every reader and writer here uses that
' convention to size its loops and row blocks. Output_InterMotion calls Read_InterMotResult first,
' so the arrays it prints are always filled for the same Bn. MOTION_INT reads the shared
' coefficient arrays AA, BB and ZEXF and writes its results into the caller's ZTRSG.
Imports System.Runtime
Imports System.Numerics
Imports System.IO
Partial Public Class Main_Form
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Fills TableTitle(1..13) from the file's header line, and IntMotAmp and IntMotPhs for model
    ''' Bn from one block of NWlength rows for each wave direction.
    ''' </summary>
    Private Sub Read_InterMotResult(ByVal Bn, ByRef TableTitle)
        Dim DataFileAdd As String
        ' The file has no extension. For example, Bn = 2 gives FolderAdd &
        ' "\Model_2\InteractionMotResult".
        DataFileAdd = FolderAdd & "\Model_" & Bn & "\" & "InteractionMotResult"
        Dim sr As New StreamReader(DataFileAdd)
        Dim fileContents As String
        Dim lines As String()
        fileContents = sr.ReadToEnd()
        sr.Close()
        ' Fields inside a line are found later by splitting on whitespace, so column alignment in
        ' the file does not matter.
        lines = fileContents.Split(vbCrLf)
        Dim tmp As String()
        Dim I As Integer

        I = 0
        tmp = lines(I).Split()

        'Assign Data to Array
        'NOTE:array IntMotAmp(,,,) with 4 dimension
        'IntMotPhs(,,,) with 4 dimension
        '1st dimension: number of models (Bn)
        '2nd dimension: number of wave lengths
        '3rd dimension: number of wave directions
        '4th dimension: number of members.
        'Values are Six word in line 1: Axial, 2:Bending 1, 3:Bending2, 4:Torsion, 5:Hoop, 6:Ovality
        'These values are at 4th dimension, but for given title:
        '1,2,3,4,5,6


        Dim NWlength As Integer
        Dim NWang As Integer
        Dim I2 As Integer
        Dim I3 As Integer
        ' Index 0 of Wlength and WAng holds the number of entries. Those counts set the expected
        ' block layout of the file.
        NWlength = Wlength(0)
        NWang = WAng(0)
        I3 = 0
        ' The column titles are on the third line (index 2).
        tmp = lines(2).Split()
        I3 = 0
        For I2 = 0 To tmp.Length - 1
            Dim IsWord As Boolean
            ' Split() gives empty tokens for runs of spaces, and this test drops them. A token
            ' counts when its first character is a letter, digit or punctuation, so "-0.25" and
            ' ".5" are kept because "-" and "." are punctuation.
            IsWord = Char.IsLetterOrDigit(tmp(I2)) Or _
                                    Char.IsPunctuation(tmp(I2))
            If IsWord Then
                If I3 = 0 Then
                    TableTitle(1) = tmp(I2)
                End If
                If I3 = 1 Then
                    TableTitle(2) = tmp(I2)
                End If
                If I3 = 2 Then
                    TableTitle(3) = tmp(I2)
                End If
                If I3 = 3 Then
                    TableTitle(4) = tmp(I2)
                End If
                If I3 = 4 Then
                    TableTitle(5) = tmp(I2)
                End If
                If I3 = 5 Then
                    TableTitle(6) = tmp(I2)
                End If
                If I3 = 6 Then
                    TableTitle(7) = tmp(I2)
                End If
                If I3 = 7 Then
                    TableTitle(8) = tmp(I2)
                End If
                If I3 = 8 Then
                    TableTitle(9) = tmp(I2)
                End If
                If I3 = 9 Then
                    TableTitle(10) = tmp(I2)
                End If
                If I3 = 10 Then
                    TableTitle(11) = tmp(I2)
                End If
                If I3 = 11 Then
                    TableTitle(12) = tmp(I2)
                End If
                If I3 = 12 Then
                    TableTitle(13) = tmp(I2)
                    ' Only the first 13 title words are used. Anything after them on the line is
                    ' ignored.
                    Exit For
                End If
                I3 = I3 + 1
            End If
        Next


        Dim I4 As Integer
        Dim J As Integer
        'Reading from the interaction motion results at line 3:
        For I2 = 1 To NWang
            ' Each direction block has NWlength data rows plus 3 other lines. With NWlength = 10,
            ' direction 1 starts at index 3 and direction 2 at index 16.
            I = 3 + (NWlength + 3) * (I2 - 1)
            J = 0
            For I3 = I To I + NWlength - 1
                J = J + 1
                tmp = lines(I3).Split()
                I4 = 0
                For I5 = 0 To tmp.Length - 1
                    Dim IsWord As Boolean
                    IsWord = Char.IsLetterOrDigit(tmp(I5)) Or _
                                        Char.IsPunctuation(tmp(I5))
                    If IsWord Then
                        ' Word 0 of each row is skipped. Words 1..12 alternate amplitude then
                        ' phase for components 1..6, so word 5 goes to IntMotAmp(..., 3) and word
                        ' 6 to IntMotPhs(..., 3).
                        If I4 = 1 Then
                            IntMotAmp(Bn, J, I2, 1) = tmp(I5)
                        End If
                        If I4 = 2 Then
                            IntMotPhs(Bn, J, I2, 1) = tmp(I5)
                        End If
                        If I4 = 3 Then
                            IntMotAmp(Bn, J, I2, 2) = tmp(I5)
                        End If
                        If I4 = 4 Then
                            IntMotPhs(Bn, J, I2, 2) = tmp(I5)
                        End If
                        If I4 = 5 Then
                            IntMotAmp(Bn, J, I2, 3) = tmp(I5)
                        End If
                        If I4 = 6 Then
                            IntMotPhs(Bn, J, I2, 3) = tmp(I5)
                        End If
                        If I4 = 7 Then
                            IntMotAmp(Bn, J, I2, 4) = tmp(I5)
                        End If
                        If I4 = 8 Then
                            IntMotPhs(Bn, J, I2, 4) = tmp(I5)
                        End If
                        If I4 = 9 Then
                            IntMotAmp(Bn, J, I2, 5) = tmp(I5)
                        End If
                        If I4 = 10 Then
                            IntMotPhs(Bn, J, I2, 5) = tmp(I5)
                        End If
                        If I4 = 11 Then
                            IntMotAmp(Bn, J, I2, 6) = tmp(I5)
                        End If
                        If I4 = 12 Then
                            IntMotPhs(Bn, J, I2, 6) = tmp(I5)
                            ' The read stops after the 12th value, so extra trailing fields are
                            ' ignored.
                            Exit For
                        End If
                        I4 = I4 + 1
                    End If
                Next
            Next
        Next
    End Sub
    ''' <summary>
    ''' Writes one table per wave direction to Wsh, using the same row spacing that
    ''' Read_InterMotResult expects in the file.
    ''' </summary>
    Private Sub Output_InterMotion(ByVal Bn)
        Dim TableTitle(13) As String
        Dim I3 As Integer
        Dim I4 As Integer
        Dim K As Integer
        Dim L As Integer
        Dim LNum As Integer
        Dim LC As Integer
        Call Read_InterMotResult(Bn, TableTitle)
        I3 = 0


        K = Wlength(0)
        L = WAng(0)
        For I2 = 1 To L
            ' With K = 10, direction 1 puts its label in row 1, titles in row 2 and data in rows
            ' 3-12. Direction 2 has LNum = 16, so its label is in row 14. Row 13 stays blank.
            LNum = 3 + (K + 3) * (I2 - 1)
            Wsh.Cells(LNum - 2, 1) = "WaveDirection(deg)"
            Wsh.Cells(LNum - 2, 2) = WAng(I2)
            'Title of column
            For I3 = 1 To 13
                Wsh.Cells(LNum - 1, I3) = TableTitle(I3)
            Next

            For I4 = LNum To LNum + K - 1
                LC = I4 - LNum + 1
                ' Column 1 holds the wave length, and columns 2..13 hold the amplitude/phase pairs
                ' for components 1..6 in file order.
                Wsh.Cells(I4, 1) = Wlength(LC)
                Wsh.Cells(I4, 2) = IntMotAmp(Bn, LC, I2, 1)
                Wsh.Cells(I4, 3) = IntMotPhs(Bn, LC, I2, 1)
                Wsh.Cells(I4, 4) = IntMotAmp(Bn, LC, I2, 2)
                Wsh.Cells(I4, 5) = IntMotPhs(Bn, LC, I2, 2)
                Wsh.Cells(I4, 6) = IntMotAmp(Bn, LC, I2, 3)
                Wsh.Cells(I4, 7) = IntMotPhs(Bn, LC, I2, 3)
                Wsh.Cells(I4, 8) = IntMotAmp(Bn, LC, I2, 4)
                Wsh.Cells(I4, 9) = IntMotPhs(Bn, LC, I2, 4)
                Wsh.Cells(I4, 10) = IntMotAmp(Bn, LC, I2, 5)
                Wsh.Cells(I4, 11) = IntMotPhs(Bn, LC, I2, 5)
                Wsh.Cells(I4, 12) = IntMotAmp(Bn, LC, I2, 6)
                Wsh.Cells(I4, 13) = IntMotPhs(Bn, LC, I2, 6)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Fills Mor_Damp(row, Bn, N, 1..6) from one block of Wlength(0) rows for each other model N,
    ''' skipping N = Bn.
    ''' </summary>
    Private Sub Read_MoriInterDamp(ByVal Bn)
        Dim DataFileAdd As String
        DataFileAdd = FolderAdd & "\Model_" & Bn & "\" & "InterMorisonDamping"
        Dim sr As New StreamReader(DataFileAdd)
        Dim fileContents As String
        Dim lines As String()
        fileContents = sr.ReadToEnd()
        sr.Close()
        lines = fileContents.Split(vbCrLf)
        Dim tmp As String()
        Dim I As Integer

        I = 0
        tmp = lines(I).Split()

        'Assign Data to Array
        'Mor_Damp(,,,) with 4 dimension
        '1st dimension: number of wave lengths
        '2nd dimension: number of models (Bn)
        '3rd dimension: number of the other models (N)
        'These values are at 4th dimension, but for given title:
        '1: Axial, 2:Bending 1, 3:Bending2, 4:Torsion, 5:Hoop, 6:Ovality
        'These values are hydrodynamic damping terms.
        Dim NWlength As Integer
        Dim NWang As Integer
        Dim I3 As Integer
        Dim I4 As Integer
        Dim K As Integer
        Dim L As Integer
        Dim N As Integer
        Dim J As Integer

        K = Wlength(0)
        ' SetChk.Status(1) is used as the total number of models.
        L = SetChk.Status(1)
        I4 = 0
        J = 0

        For N = 1 To L
            If N <> Bn Then
                J = J + 1
                ' NWang is reused here as the block start. Blocks are K + 2 lines apart. With K =
                ' 10, Bn = 2 and L = 3, model 1 is read from index 3 and model 3 from index 15.
                NWang = 3 + (K + 2) * (J - 1)
                I3 = 0
                For I2 = NWang To NWang + K - 1
                    I3 = I3 + 1
                    tmp = lines(I2).Split()
                    I4 = 0
                    For I5 = 0 To tmp.Length - 1
                        Dim IsWord As Boolean
                        IsWord = Char.IsLetterOrDigit(tmp(I5)) Or _
                                            Char.IsPunctuation(tmp(I5))
                        If IsWord Then
                            If I4 = 0 Then
                                'Ignore value
                            ElseIf I4 = 1 Then
                                ' I2 - NWang + 1 turns the line index into the 1-based wave-length
                                ' row. Word 0 of the line is discarded.
                                Mor_Damp(I2 - NWang + 1, Bn, N, 1) = tmp(I5)
                            ElseIf I4 = 2 Then
                                Mor_Damp(I2 - NWang + 1, Bn, N, 2) = tmp(I5)
                            ElseIf I4 = 3 Then
                                Mor_Damp(I2 - NWang + 1, Bn, N, 3) = tmp(I5)
                            ElseIf I4 = 4 Then
                                Mor_Damp(I2 - NWang + 1, Bn, N, 4) = tmp(I5)
                            ElseIf I4 = 5 Then
                                Mor_Damp(I2 - NWang + 1, Bn, N, 5) = tmp(I5)
                            ElseIf I4 = 6 Then
                                Mor_Damp(I2 - NWang + 1, Bn, N, 6) = tmp(I5)
                                Exit For
                            End If
                            I4 = I4 + 1
                        End If
                    Next
                Next
            End If
        Next
    End Sub
    ''' <summary>
    ''' Solves the motion response for wave length WL, writing column 1 of ZTRSG for modes 1..6.
    ''' Modes 1-5 and 2-4 are solved as coupled pairs, and modes 3 and 6 are solved on their own.
    ''' </summary>
    Public Sub MOTION_INT(ByVal WL, ByRef ZTRSG)
        Dim DENF As Double
        Dim WAVK As Double
        Dim SPEED As Complex
        Dim BCOEF As Complex
        Dim CCOEF As Complex
        Dim DCOEF As Complex
        Dim B1coef As Complex 'Coefficient of X1''
        Dim B2coef As Complex 'Coefficient of X2''
        Dim B3coef As Complex
        Dim ICMPL As New Complex(0, 1)
        Dim T1 As Double
        Dim KOEF As Double
        Dim KOEFM As Double
        Dim DamMor As Double
        Dim TM As Double
        Dim DampI As Double
        Dim DampO As Double
        Dim DAMPMOR As Double
        Dim TX6 As Double


        ' Wave number scaled by MLength: WAVK = 2π·MLength/WL when PI2 is 2π. DENF scales every
        ' forcing term below.
        WAVK = PI2 / (WL / MLength)
        DENF = AWLVOL / WAVK

        KOEF = OG * (AA(1, 5) + AA(5, 1)) - OG * OG * AA(1, 1)
        KOEFM = OG * (BB(1, 5) + BB(5, 1)) - OG * OG * BB(1, 1)

        B1coef = -1 - AA(1, 1) + ICMPL * BB(1, 1)
        B2coef = -AA(1, 5) + OG * AA(1, 1) + ICMPL * (BB(1, 5) - OG * BB(1, 1))
        B3coef = -AA(5, 1) + OG * AA(1, 1) + ICMPL * (BB(5, 1) - OG * BB(1, 1))
        ' ICMPL.Real is 0 and ICMPL.Imaginary is 1, so the real part keeps only the mass,
        ' added-mass, KOEF and GML/WAVK terms, and the imaginary part is BB(5,5) - KOEFM.
        CCOEF = New Complex(-KYY ^ 2 - AA(5, 5) + KOEF + GML / WAVK + ICMPL.Real * (BB(5, 5) - KOEFM), ICMPL.Imaginary * (BB(5, 5) - KOEFM)) 'Coefficient of X3'

        ' SPEED is the determinant of the 2x2 system [B1 B2; B3 C]·[x1; x5] = [B; D]. The two
        ' lines in the loop are Cramer's rule for x1 and x5.
        SPEED = B1coef * CCOEF - B3coef * B2coef

        Dim I6 As Integer

        ' The loop runs once, so only column 1 of ZEXF and ZTRSG is used.
        For I6 = 1 To 1

            BCOEF = (DENF * ZEXF(1, I6))
            DCOEF = (DENF * (ZEXF(5, I6) - OG * ZEXF(1, I6)))
            ZTRSG(1, I6) = (BCOEF * CCOEF - DCOEF * B2coef) / SPEED
            ZTRSG(5, I6) = (DCOEF * B1coef - BCOEF * B3coef) / SPEED


        Next

        ' Same 2x2 solution for modes 2 and 4. The OG terms have the opposite sign from the 1-5
        ' pair, and the moment forcing uses ZEXF(4) + OG·ZEXF(2).
        KOEF = OG * (AA(2, 4) + AA(4, 2)) + OG * OG * AA(2, 2)
        KOEFM = OG * (BB(2, 4) + BB(4, 2)) + OG * OG * BB(2, 2)

        B1coef = -1 - AA(2, 2) + ICMPL * BB(2, 2)
        B2coef = -AA(2, 4) - OG * AA(2, 2) + ICMPL * (BB(2, 4) + OG * BB(2, 2))
        B3coef = -AA(4, 2) - OG * AA(2, 2) + ICMPL * (BB(4, 2) + OG * BB(2, 2))
        CCOEF = New Complex(-KXX ^ 2 - AA(4, 4) - KOEF + GMB / WAVK + ICMPL.Real * (BB(4, 4) + KOEFM), ICMPL.Imaginary * (BB(4, 4) + KOEFM)) 'Coefficient of X3'

        SPEED = B1coef * CCOEF - B3coef * B2coef
        For I6 = 1 To 1

            BCOEF = (DENF * ZEXF(2, I6))
            DCOEF = (DENF * (ZEXF(4, I6) + OG * ZEXF(2, I6)))
            ZTRSG(2, I6) = (BCOEF * CCOEF - DCOEF * B2coef) / SPEED
            ZTRSG(4, I6) = (DCOEF * B1coef - BCOEF * B3coef) / SPEED


        Next


        ' Mode 3 has three forms. Status 2 adds the extra damping KOEFM to BB(3,3). Status 3 with
        ' a "Cylinder" model uses Mori_AbsVel2. Any other case uses plain BB(3,3).
        If SetChk.Status(3) = 2 Then

            DampI = Visc_Nat
            DampO = Visc_Damp
            TM = Visc_Mutli
            DAMPMOR = VOL

            TX6 = 1000 * DAMPMOR + AA(3, 3) * 1000 * DAMPMOR
            ' T1 = 2π/sqrt(2π·WL/9.81). For example, WL = 61.64 gives sqrt(39.48) = 6.283, so T1 =
            ' 1.0.
            T1 = 2 * PI / (WL * 2 * PI / 9.81) ^ 0.5
            KOEF = 2 * PI / DampI
            DamMor = TM * (DampO / 100) * TX6 * KOEF
            ' DamMor is scaled by DampO as a percentage, and then divided by T1, 1000 and VOL, so
            ' KOEFM is added directly to BB(3,3).
            KOEFM = DamMor / T1 / 1000 / DAMPMOR

            B1coef = DENF - 1 - AA(3, 3) + ICMPL * (BB(3, 3) + KOEFM)

            For I6 = 1 To 1

                CCOEF = (DENF * ZEXF(3, I6))
                ZTRSG(3, I6) = (CCOEF) / B1coef

            Next

        ElseIf SetChk.Status(3) = 3 And ModelType(ModelCal) = "Cylinder" Then
            ' ReadOffset runs for ModelCal before the call. ZTRSG(3,1) is passed as the last
            ' argument and is not assigned in this branch.
            Call ReadOffset(ModelCal)

            For I6 = 1 To 1

                Call Mori_AbsVel2(WL, BB(3, 3), AA(3, 3), ZEXF(3, I6), DENF, ZTRSG(3, I6))

            Next

        Else

            ' Same formula as the status-2 branch, but without the extra damping term.
            B1coef = DENF - 1 - AA(3, 3) + ICMPL * (BB(3, 3))

            For I6 = 1 To 1

                CCOEF = (DENF * ZEXF(3, I6))
                ZTRSG(3, I6) = (CCOEF) / B1coef

            Next

        End If

        ' Mode 6 has no restoring term, only -KZZ² - AA(6,6) plus i·BB(6,6).
        B1coef = (-KZZ ^ 2 - AA(6, 6)) + ICMPL * BB(6, 6)
        For I6 = 1 To 1

            CCOEF = (DENF * ZEXF(6, I6))
            ZTRSG(6, I6) = (CCOEF) / B1coef

        Next

    End Sub

End Class
