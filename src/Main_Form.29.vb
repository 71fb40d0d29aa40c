Imports System.Text
Imports System.IO
Imports system.Math
Imports System.Numerics
Imports System.IO.StreamReader
Imports System.IO.StreamWriter
Imports System.Drawing.Drawing2D

Partial Public Class Main_Form
    Inherits System.Windows.Forms.Form

    'Source point (central and lateral point)

    'Variables for Interaction with other bodies.
    'Panel properties
    ''Unit energy of pitch and roll motion)
    ''****Note: we use the International system of units.
    'New DIM for interaction


    Private Sub Write_IntResult(ByVal I)                'write amplitude and phases on the body
        Dim FileName As String                          'Name of the file
        Dim SB As StringBuilder
        Dim IH, IL, Iwa As Double
        'Write motion amplitude and phase
        FileName = FolderAdd & "\Model_" & I & "\InteractionMotResult"
        If My.Computer.FileSystem.FileExists(FileName) Then My.Computer.FileSystem.DeleteFile(FileName)
        SB = New StringBuilder()
        Using W = New StreamWriter(FileName)
            SB.AppendLine("WaveLgtNo: " & Wlength(0) & " WaveAngletNo: " & WAng(0))
            ' Index 0 of WAng and Wlength holds the count, so the data starts at index 1.
            For Iwa = 1 To WAng(0)              'Angle
                SB.AppendLine("Angle: " & WAng(Iwa))
                SB.AppendLine("WaveLength Surge(Amp) Surge(Phase) Sway(Amp) Sway(Phase) Heave(Amp) Heave(Phase) Roll(Amp) Roll(Phase) Pitch(Amp) Pitch(Phase) Yaw(Amp) Yaw(Phase)")
                For IL = 1 To Wlength(0)        'Length
                    ' Motion index 1 to 6 is surge to yaw, in the column order written just above.
                    SB.AppendLine(Wlength(IL) & " " & IntMotAmp(I, IL, Iwa, 1) & " " & IntMotPhs(I, IL, Iwa, 1) & " " & IntMotAmp(I, IL, Iwa, 2) & " " & IntMotPhs(I, IL, Iwa, 2) & " " & IntMotAmp(I, IL, Iwa, 3) & " " & IntMotPhs(I, IL, Iwa, 3) & " " & IntMotAmp(I, IL, Iwa, 4) & " " & IntMotPhs(I, IL, Iwa, 4) & " " & IntMotAmp(I, IL, Iwa, 5) & " " & IntMotPhs(I, IL, Iwa, 5) & " " & IntMotAmp(I, IL, Iwa, 6) & " " & IntMotPhs(I, IL, Iwa, 6))

                Next
                SB.AppendLine()


            Next
            W.Write(CrLfText(SB.ToString()))
        End Using
        ' The builder is reused for the force file, so it is cleared here. Without this, the
        ' motion table would be repeated at the top of the second file.
        SB.Clear()
        'Write total force amplitude
        FileName = FolderAdd & "\Model_" & I & "\InteractionTotForceResult"
        If My.Computer.FileSystem.FileExists(FileName) Then My.Computer.FileSystem.DeleteFile(FileName)
        Using W = New StreamWriter(FileName)
            SB.AppendLine("WaveLgtNo: " & Wlength(0) & " WaveAngletNo: " & WAng(0))
            For Iwa = 1 To WAng(0)              'Angle
                SB.AppendLine("Angle: " & WAng(Iwa))
                SB.AppendLine("WaveLength Surge(Amp) Sway(Amp) Heave(Amp) Roll(Amp) Pitch(Amp) Yaw(Amp)")
                For IL = 1 To Wlength(0)        'Length
                    SB.AppendLine(Wlength(IL) & " " & IntForAmp(I, IL, Iwa, 1) & " " & IntForAmp(I, IL, Iwa, 2) & " " & IntForAmp(I, IL, Iwa, 3) & " " & IntForAmp(I, IL, Iwa, 4) & " " & IntForAmp(I, IL, Iwa, 5) & " " & IntForAmp(I, IL, Iwa, 6) & " ")
                Next
                SB.AppendLine()
            Next
            W.Write(CrLfText(SB.ToString()))
        End Using
        SB.Clear()
    End Sub
    Private Sub Cal_SurgePitch_Click(sender As Object, e As EventArgs) Handles Cal_SurgePitch.Click
        Interaction_Forc_Cal()
    End Sub
    ''' <summary>
    ''' Motions of the bodies in each other's waves. ArrUnitEner(I, K, panel, mode)/WL^0.5 is the
    ''' amplitude, at a panel of body I, of the wave that body K radiates in unit motion of that
    ''' mode; InterDir is its direction there in body I's axes, and InterCtLgt the length over which
    ''' Mori_AbsVel_Interaction takes its phase. Its pressure over body I (the mirrored panel at -Y
    ''' reached 2Y*SIN(InterDir) later) gives ZExForItr(I, K, wave length, mode of I, mode of K) in
    ''' the normalisation of ZEXF. For each wave length and heading, each body's own added mass,
    ''' damping and exciting force go to MOTION_INT: first alone, then with the forces of the waves
    ''' the other bodies radiate in those motions (in the phase of the incident wave at body I)
    ''' added. For cylinders under Morison drag, Mor_Damp and Mor_Force (per unit motion of body K)
    ''' add the drag in body K's waves to the heave, scaled by the motion amplitude as the drag is
    ''' linearised.
    ''' </summary>
    Sub Interaction_Forc_Cal()
        Dim NB As Integer = SetChk.Status(1)
        Dim TableTitle(13) As String
        Dim ZTRSG(6, 1) As Complex
        Dim ZMOT(NB, 6), ZNEW(NB, 6), ZFOR(NB, 6) As Complex
        Dim WAVK(NB) As Double
        Dim AK, PHS As Double
        Dim ZSUM, ZWAV As Complex

        ReDim IntMotAmp(NB, Wlength(0), WAng(0), 6), IntMotPhs(NB, Wlength(0), WAng(0), 6), IntForAmp(NB, Wlength(0), WAng(0), 6)
        For I As Integer = 1 To NB
            Call Read_AddMDampResult(I, TableTitle)
            Call Read_ForceResult(I, TableTitle)
        Next

        For I As Integer = 1 To NB
            Call ReadHydroStatic(I)
            Call ReadOffset(I)
            For IL As Integer = 1 To Wlength(0)
                AK = PI2 / (Wlength(IL) / MLength)
                For K As Integer = 1 To NB
                    If K <> I Then
                        For N As Integer = 1 To 6
                            For M As Integer = 1 To 6
                                ZSUM = New Complex(0, 0)
                                For Np As Integer = 1 To XP(0)
                                    ZWAV = ArrUnitEner(I, K, Np, N) / Wlength(IL) ^ 0.5 * Math.Exp(-AK * ZP(Np)) * Complex.FromPolarCoordinates(1, -AK * InterCtLgt(I, K, Np) / MLength)
                                    ' Modes 1, 3 and 5 are even in Y, 2, 4 and 6 odd.
                                    ZSUM = ZSUM + ZWAV * VNDS(M, Np) * (1 + (-1) ^ (M + 1) * Complex.FromPolarCoordinates(1, 2 * AK * YP(Np) * Math.Sin(InterDir(I, K, Np))))
                                Next
                                ZExForItr(I, K, IL, M, N) = DNON * ZSUM
                            Next
                        Next
                    End If
                Next
            Next
        Next

        For IL As Integer = 1 To Wlength(0)
            RunCal = IL
            For Iwa As Integer = 1 To WAng(0)
                ' Pass 0 is each body alone; MOTION_INT fills column 1 only.
                For Pass As Integer = 0 To 1
                    For I As Integer = 1 To NB
                        ModelCal = I
                        Call ReadHydroStatic(I)
                        If SetChk.Status(3) = 2 Then Read_ViscData(I)
                        WAVK(I) = PI2 / (Wlength(IL) / MLength)
                        ReDim AA(6, 6), BB(6, 6), ZEXF(6, 1)
                        For M As Integer = 1 To 6
                            For N As Integer = 1 To 6
                                AA(M, N) = AddMass(I, IL, M, N)
                                BB(M, N) = Damping(I, IL, M, N)
                            Next
                            ZEXF(M, 1) = Complex.FromPolarCoordinates(FORAMP(I, IL, Iwa, M), FORPHA(I, IL, Iwa, M) * PI / 180)
                        Next
                        For K As Integer = 1 To NB
                            If Pass > 0 And K <> I Then
                                PHS = PI2 / Wlength(IL) * ((PSurge(K) - PSurge(I)) * Math.Cos(WAng(Iwa) * PI / 180) + (PSway(K) - PSway(I)) * Math.Sin(WAng(Iwa) * PI / 180))
                                For N As Integer = 1 To 6
                                    ZWAV = ZMOT(K, N) * Complex.FromPolarCoordinates(1, PHS)
                                    For M As Integer = 1 To 6
                                        ZEXF(M, 1) = ZEXF(M, 1) + ZExForItr(I, K, IL, M, N) * ZWAV
                                    Next
                                    If SetChk.Status(3) = 3 Then
                                        BB(3, 3) = BB(3, 3) + Mor_Damp(IL, I, K, N) * Complex.Abs(ZWAV)
                                        ZEXF(3, 1) = ZEXF(3, 1) - Mor_Force(IL, I, K, N) * Complex.Abs(ZWAV) * ZWAV
                                    End If
                                Next
                            End If
                        Next
                        Call MOTION_INT(Wlength(IL), ZTRSG)
                        For M As Integer = 1 To 6
                            ZFOR(I, M) = ZEXF(M, 1)
                            ZNEW(I, M) = ZTRSG(M, 1)
                        Next
                    Next
                    ZMOT = ZNEW.Clone()
                Next

                ' As MOTION gives them: rotations over K*L, phases in degrees.
                For I As Integer = 1 To NB
                    For M As Integer = 1 To 6
                        IntMotAmp(I, IL, Iwa, M) = Complex.Abs(ZMOT(I, M)) / If(M > 3, WAVK(I), 1)
                        IntMotPhs(I, IL, Iwa, M) = Math.Atan2(ZMOT(I, M).Imaginary, ZMOT(I, M).Real) * 180 / PI
                        IntForAmp(I, IL, Iwa, M) = Complex.Abs(ZFOR(I, M))
                    Next
                Next
            Next
        Next

        For I As Integer = 1 To NB
            Call Write_IntResult(I)
        Next
    End Sub
    'Hydrodynamic interaction
    Public Sub Inter_Spreading()
        'Interaction of more than one 2D body
        Dim MNum, PNum, NNum, PaNoMax, NNoTotalMax As Integer                                        'Model Number, Panel number
        Dim wi, xd, yd, dx, dy As Double
        'Dimension of array showing the radiation velocity potential at each node
        ReDim PSurge(SetChk.Status(1))
        ReDim PSway(SetChk.Status(1))
        ReDim PHeadAng(SetChk.Status(1))
        ReDim ModelType(SetChk.Status(1))
        ReDim RadPot.PlaneNor(SetChk.Status(1), 4)
        ReDim RadPot.PlaneTang(SetChk.Status(1), 4)
        ReDim RadPot.PlaneArcL(SetChk.Status(1), 4)
        ReDim RadPot.PlaneDst(SetChk.Status(1), 4)
        ReDim RadPot.PlaneXLgt(SetChk.Status(1), 2)                      'Additional 1 for source connection
        ReDim RadPot.PlaneYLgt(SetChk.Status(1), 2)                      'Additional 1 for source connection
        ReDim RadPot.PlaneSegCoorX(SetChk.Status(1), 4, 10)
        ReDim RadPot.PlaneSegCoorY(SetChk.Status(1), 4, 10)
        ReDim RadPot.PlaneSegLgt(SetChk.Status(1), 4)
        ReDim RadPot.PlaneSegForX(SetChk.Status(1), 4, 9)
        ReDim RadPot.PlaneSegForY(SetChk.Status(1), 4, 9)
        ReDim RadPot.StreamA(SetChk.Status(1), 4, 10)
        ReDim RadPot.StreamB(SetChk.Status(1), 4, 10)
        ReDim RadPot.StreamC(SetChk.Status(1), 4, 10)
        ReDim RadPot.StreamCoorX(SetChk.Status(1), 4, 11)
        ReDim RadPot.StreamCoorY(SetChk.Status(1), 4, 11)

        'define the array of panel nodes and panel number 
        PaNoMax = 0
        For MNum = 1 To SetChk.Status(1)
            PNum = Model_PanNumber(MNum)
            If PaNoMax < PNum Then PaNoMax = PNum
        Next
        ReDim PanX(SetChk.Status(1), PaNoMax)              'Nodes' position
        ReDim PanY(SetChk.Status(1), PaNoMax)               'Nodes' position
        ReDim PanZ(SetChk.Status(1), PaNoMax)               'Nodes' position
        ReDim ArrUnitEner(SetChk.Status(1), SetChk.Status(1), PaNoMax, 6)                            'Unit energy from body motions transfered to wave(From Energy Theorem)
        ReDim InterDir(SetChk.Status(1), SetChk.Status(1), PaNoMax)
        ReDim InterPtLgt(SetChk.Status(1), SetChk.Status(1), PaNoMax)
        ReDim InterCtLgt(SetChk.Status(1), SetChk.Status(1), PaNoMax)
        'Read all the coordinates and stiffness information before proceeding.
        For MNum = 1 To SetChk.Status(1)            'Characteristic length of other body
            Call ReadHydroStatic(MNum)
            Call ReadOffset(MNum)
            ' Slot 0 of each row holds that model's node count. Rows are sized to PaNoMax, so
            ' entries beyond a smaller model's count stay zero.
            PanX(MNum, 0) = XP(0)
            For Np = 1 To XP(0)
                ' Offsets are multiplied by MLength, so they must be read together with this
                ' model's hydrostatics before scaling.
                PanX(MNum, Np) = XP(Np) * MLength
                PanY(MNum, Np) = YP(Np) * MLength
                PanZ(MNum, Np) = ZP(Np) * MLength
            Next
        Next
        ' Read Body interaction for sinkage and trim 
        For MNum = 1 To SetChk.Status(1)
            'Note: MNum is the number of model being pushed. 
            Call ReadHydroStatic(MNum)
            ' XP, YP and ZP hold only the last model read by the first loop, so the offsets are
            ' read again here before the Rad_ routines use them for this model.
            Call ReadOffset(MNum)
            'Water Plane Area
            Call Rad_PlaneSlope(MNum)
            Call Rad_PlaneSource(MNum)
            Call Rad_StreamLine(MNum)
            Call Rad_UnitEnergyPitRoll(MNum)
            Call Rad_InteractionWave(MNum)
        Next
        For MNum = 1 To SetChk.Status(1)
            ' Files are written only after every model has been processed, so each file holds the
            ' final arrays.
            Inter_WriteFile(MNum)
        Next
    End Sub

    'Interaction of wave with real wave load unit
    Private Sub ReadInterWave(ByVal MNum)
        Dim path As String = FolderAdd & "\Model_" & MNum & "\InterWave"
        Dim inputReader As System.IO.StreamReader
        inputReader = New System.IO.StreamReader(path)
        Dim fileContents As String
        fileContents = inputReader.ReadToEnd
        inputReader.Close()
        Dim inputarr() As String
        Dim TxtLine() As String                  'give each line its own variable
        Dim TxtValue() As String
        Dim NumLine As Integer
        Dim NumValue As Integer
        Dim NumBody As Integer
        Dim NumPan As Integer
        Dim PNum As Integer
        Dim k1, k2, k3, Ln As Integer

        ' Splitting on Cr alone leaves the Lf of a CrLf ending at the start of the next line. The
        ' whitespace split below turns it into empty tokens, which the token test skips.
        inputarr = fileContents.Split(ControlChars.Cr)
        Ln = 0
        TxtLine = inputarr(Ln).Split()
        'line 1, Num of model
        k1 = 3
        'line 2
        TxtLine = inputarr(0).Split()
        NumPan = TextNumber(TxtLine, 3)
        NumValue = 0

        ' The file holds one block per other body, since Inter_WriteFile skips the model itself.
        ' That gives Status(1) - 1 blocks.
        For Nb = 1 To SetChk.Status(1) - 1
            ' Each block is NumPan + 2 lines: the body line, the column header, then NumPan panel
            ' lines, matching Inter_WriteFile. With NumPan = 10 and Nb = 2, the body line is 13
            ' and the panel lines are 15 to 24.
            TxtLine = inputarr(1 + (NumPan + 2) * (Nb - 1)).Split()
            ' Values are stored under the body number written in the file, not under the loop
            ' count Nb.
            NumBody = TextNumber(TxtLine, 1)
            For k1 = 3 + (NumPan + 2) * (Nb - 1) To 2 + (NumPan + 2) * (Nb - 1) + NumPan
                TxtValue = inputarr(k1).Split()
                NumValue = 0
                For Ind1 = 0 To TxtValue.Length - 1
                    ' Punctuation is accepted so that tokens starting with a minus sign or a
                    ' decimal point are kept. Empty tokens from repeated spaces fail both tests
                    ' and are not counted.
                    If Char.IsLetterOrDigit(TxtValue(Ind1)) Or Char.IsPunctuation(TxtValue(Ind1)) Then
                        ' The first token is the panel number. It must come before the other
                        ' values on the line because it chooses the row they go into.
                        If NumValue = 0 Then PNum = TxtValue(Ind1)
                        If NumValue = 1 Then InterDir(MNum, NumBody, PNum) = TxtValue(Ind1)
                        If NumValue = 2 Then InterPtLgt(MNum, NumBody, PNum) = TxtValue(Ind1)
                        If NumValue = 3 Then InterCtLgt(MNum, NumBody, PNum) = TxtValue(Ind1)
                        If NumValue = 4 Then ArrUnitEner(MNum, NumBody, PNum, 1) = TxtValue(Ind1)
                        If NumValue = 5 Then ArrUnitEner(MNum, NumBody, PNum, 2) = TxtValue(Ind1)
                        If NumValue = 6 Then ArrUnitEner(MNum, NumBody, PNum, 3) = TxtValue(Ind1)
                        If NumValue = 7 Then ArrUnitEner(MNum, NumBody, PNum, 4) = TxtValue(Ind1)
                        If NumValue = 8 Then ArrUnitEner(MNum, NumBody, PNum, 5) = TxtValue(Ind1)
                        ' Only the first ten numeric tokens are used. Anything after the sixth
                        ' energy value is ignored.
                        If NumValue = 9 Then
                            ArrUnitEner(MNum, NumBody, PNum, 6) = TxtValue(Ind1)
                            Exit For                                                                                'Exit for the variable between numbers
                        End If
                        NumValue = NumValue + 1
                    End If
                Next
            Next
        Next
    End Sub

    Public Sub Inter_WriteFile(ByVal MNum)                     'Write the interaction wave data of the model
        Dim FileName As String
        Dim SB As StringBuilder
        Dim Nb, Nb1, Nn As Integer
        Dim wi As Double
        Dim FileArr() As String

        FileName = FolderAdd & "\Model_" & MNum & "\InterWave"
        If My.Computer.FileSystem.FileExists(FileName) Then My.Computer.FileSystem.DeleteFile(FileName)
        SB = New StringBuilder()
        Using Wr = New StreamWriter(FileName)

            ' ReadInterWave takes token index 3 of this line as the panel count that sets its
            ' block stride. The word order here must stay as it is.
            SB.AppendLine("Number_Model: " & SetChk.Status(1) & " Number_Panel: " & PanX(MNum, 0))
            For Nb = 1 To SetChk.Status(1)
                ' The model's own body is left out, so a file for N models has N - 1 blocks.
                If Nb <> MNum Then
                    SB.AppendLine("Interaction_With_Body: " & Nb)
                    ' The column header must stay a single line, because the reader skips exactly
                    ' one line between the body line and the panel data.
                    SB.AppendLine("Panel_No Arrive_Angle Length_Source2Panel Length_Soruce2Center WaAmp/WaLgt^0.5_Surge WaAmp/WaLgt^0.5_Sway WaAmp/WaLgt^0.5_Heave WaAmp/WaLgt^0.5_Roll WaAmp/WaLgt^0.5_Pitch WaAmp/WaLgt^0.5_Yaw")
                    ' The loop runs to this model's own panel count from slot 0, not to PaNoMax.
                    For Np = 1 To PanX(MNum, 0)
                        SB.Append(Np & " " & InterDir(MNum, Nb, Np) & " " & InterPtLgt(MNum, Nb, Np) & " " & InterCtLgt(MNum, Nb, Np))
                        For Nn = 1 To 6
                            ' The six values follow the surge, sway, heave, roll, pitch, yaw order
                            ' of the header above.
                            SB.Append(" " & ArrUnitEner(MNum, Nb, Np, Nn))
                        Next
                        SB.Append(vbNewLine)
                    Next
                End If
            Next
            Wr.Write(CrLfText(SB.ToString()))
        End Using
        SB.Clear()
    End Sub

End Class
