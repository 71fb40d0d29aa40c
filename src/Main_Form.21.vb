' Runs the diffraction analysis for every body in the project and exports its results, along with
' the Morison interaction between bodies. The Run button reads the wave lengths and headings,
' recreates each body's PressureDist folder and starts the background worker. Execution_Control
' sizes the shared result arrays, calls WPANEL for each wave length and body, then writes the
' result files and the project status. When interaction is selected and there is more than one
' body, Inter_MorisonWave fills Mor_Force and Mor_Damp pair by pair, and WriteInterMorison saves
' them. State passes through form-level arrays indexed from 1, with SetChk.Status(1) as the body
' count and element 0 of Wlength and WAng holding their counts.
Imports System
Imports System.Text
Imports System.IO
Imports System.Math
Imports System.Numerics


Partial Public Class Main_Form
    Inherits System.Windows.Forms.Form

    '------------------> Viscous<------------------
    '------------------------------------------------
    '===============OUTPUT=============================

    '----------RAO spectrum-----------

    '=============================================================

#Region "Morison Interaction"
    ''' <summary>
    ''' Writes two text files into Model_&lt;BNum&gt;: InterMorisonForce, holding the real and
    ''' imaginary parts of Mor_Force, and InterMorisonDamping, holding Mor_Damp, each with one block
    ''' for every other body i. Both arrays are read as (wave length, BNum, i, mode), so BNum is the
    ''' first body index. For example, with 3 bodies and BNum = 2, only bodies 1 and 3 get blocks,
    ''' each with one row per wave length and 12 force numbers after the wave length.
    ''' </summary>
    Private Sub WriteInterMorison(ByVal BNum)
        Dim sPath As String = FolderAdd + "\Model_" & BNum & "\InterMorisonForce"
        If My.Computer.FileSystem.FileExists(sPath) Then My.Computer.FileSystem.DeleteFile(sPath)

        Dim sBuilder As New StringBuilder()
        Using Output As New StreamWriter(sPath)
            ' The header gives the body count and the wave-length count, so a reader can size its
            ' loops before it meets the blocks.
            sBuilder.AppendLine("NoBodyInSystem: " & SetChk.Status(1) & " WaveLgtNo: " & Wlength(0))

            For i As Integer = 1 To SetChk.Status(1)
                If i <> BNum Then
                    sBuilder.AppendLine("BodyNumber: " & i)
                    sBuilder.Append("WaveLength")
                    sBuilder.Append(" Surge_REAL Surge_IMG")
                    sBuilder.Append(" Sway_REAL Sway_IMG")
                    sBuilder.Append(" Heave_REAL Heave_IMG")
                    sBuilder.Append(" Roll_REAL Roll_IMG")
                    sBuilder.Append(" Pitch_REAL Pitch_IMG")
                    sBuilder.Append(" Yaw_REAL Yaw_IMG")
                    sBuilder.Append(vbNewLine)

                    ' Rows follow the order of Wlength, from index 1 up to the count stored in
                    ' Wlength(0).
                    For j = 1 To Wlength(0)
                        sBuilder.Append(Wlength(j))
                        For k As Integer = 1 To 6
                            sBuilder.Append(" " & Mor_Force(j, BNum, i, k).Real & " " & Mor_Force(j, BNum, i, k).Imaginary)
                        Next
                        sBuilder.Append(vbNewLine)
                    Next
                    sBuilder.AppendLine()
                End If
            Next
            Output.Write(CrLfText(sBuilder.ToString()))
        End Using
        ' The same builder is reused for the damping file, so it must be emptied here or the force
        ' text would be written again.
        sBuilder.Clear()

        sPath = FolderAdd + "\Model_" & BNum & "\InterMorisonDamping"
        If My.Computer.FileSystem.FileExists(sPath) Then My.Computer.FileSystem.DeleteFile(sPath)
        Using Output As New StreamWriter(sPath)
            sBuilder.AppendLine("NoBodyInSystem: " & SetChk.Status(1) & " WaveLgtNo: " & Wlength(0))

            For i As Integer = 1 To SetChk.Status(1)
                If i <> BNum Then
                    sBuilder.AppendLine("BodyNumber: " & i)
                    sBuilder.Append("WaveLength")
                    sBuilder.Append(" Surge_Damp")
                    sBuilder.Append(" Sway_Damp")
                    sBuilder.Append(" Heave_Damp")
                    sBuilder.Append(" Roll_Damp")
                    sBuilder.Append(" Pitch_Damp")
                    sBuilder.Append(" Yaw_Damp")
                    sBuilder.Append(vbNewLine)

                    For j = 1 To Wlength(0)
                        sBuilder.Append(Wlength(j))
                        For k = 1 To 6
                            ' Damping is written as one value per mode, unlike the force, which
                            ' has a real and an imaginary part.
                            sBuilder.Append(" " & Mor_Damp(j, BNum, i, k))
                        Next
                        sBuilder.Append(vbNewLine)
                    Next
                    sBuilder.AppendLine()
                End If
            Next
            Output.Write(CrLfText(sBuilder.ToString()))
        End Using
        sBuilder.Clear()
    End Sub

    ''' <summary>
    ''' The button runs the interaction step directly on the UI thread, outside the background
    ''' worker.
    ''' </summary>
    Private Sub Morison_Inter_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Morison_Inter.Click
        Inter_MorisonWave()
    End Sub

    ''' <summary>
    ''' Computes the Morison interaction for each ordered pair of different bodies in which the
    ''' first is a cylinder, then writes files for the cylinder bodies. The arrays are resized and
    ''' reloaded only when Sel_Inter is 1. Otherwise, the values already held in ModelType, AddMass
    ''' and Damping are used as they stand.
    ''' </summary>
    Private Sub Inter_MorisonWave()
        If SetChk.Sel_Inter = 1 Then
            ' ReDim clears these per-body arrays, so they are refilled from each body's files by
            ' the loop below.
            ReDim PSurge(SetChk.Status(1)), PSway(SetChk.Status(1)), PHeadAng(SetChk.Status(1)), ModelType(SetChk.Status(1))
            ReDim AddMass(SetChk.Status(1), Wlength(0), 6, 6), Damping(SetChk.Status(1), Wlength(0), 6, 6)

            ' The interaction tables are sized by the largest panel count so every body's panels
            ' fit. For example, counts of 120, 80 and 200 give 200.
            Dim MaxPanCount As Integer = 0
            Dim PanCount As Integer
            For i = 1 To SetChk.Status(1)
                PanCount = Model_PanNumber(i)
                If MaxPanCount < PanCount Then MaxPanCount = PanCount
            Next

            ReDim ArrUnitEner(SetChk.Status(1), SetChk.Status(1), MaxPanCount, 6)
            ReDim InterDir(SetChk.Status(1), SetChk.Status(1), MaxPanCount)
            ReDim InterPtLgt(SetChk.Status(1), SetChk.Status(1), MaxPanCount)
            ReDim InterCtLgt(SetChk.Status(1), SetChk.Status(1), MaxPanCount)

            ' This must follow the ReDims above, because both reads fill the arrays just sized.
            For i = 1 To SetChk.Status(1)
                ReadHydroStatic(i)
                ReadInterWave(i)
            Next

            ' Both results are cleared before the pair loop fills them.
            ReDim Mor_Damp(Wlength(0), SetChk.Status(1), SetChk.Status(1), 6)
            ReDim Mor_Force(Wlength(0), SetChk.Status(1), SetChk.Status(1), 6)
        End If

        For i = 1 To SetChk.Status(1)
            For k = 1 To SetChk.Status(1)
                ' i supplies the added mass and damping, and k is the other body. If both bodies
                ' are cylinders, both (1,2) and (2,1) run.
                If i <> k Then
                    If ModelType(i) = "Cylinder" Then
                        ModelCal = i
                        Dim Data_AddM(13) As String
                        ReDim Data_AddM(2)
                        Read_AddMDampResult(i, Data_AddM)

                        Call ReadHydroStatic(i)
                        Call ReadOffset(ModelCal)
                        ' AA and BB hold one 6 by 6 matrix each for a single wave length, and they
                        ' are refilled from body i's AddMass and Damping for each l.
                        ReDim AA(6, 6), BB(6, 6)
                        For l As Integer = 1 To Wlength(0)
                            For j As Integer = 1 To 6
                                For p As Integer = 1 To 6
                                    AA(j, p) = AddMass(i, l, j, p)
                                    BB(j, p) = Damping(i, l, j, p)
                                Next
                            Next

                            ' Called once for each wave length, with body i's added-mass matrix,
                            ' the other body k and the wave-length index l.
                            Call Mori_AbsVel_Interaction(Wlength(l), AA, k, l)
                        Next
                    End If
                End If
            Next
        Next

        ' Files are written only for the cylinder bodies, which are the ones the pair loop used as
        ' i.
        For i = 1 To SetChk.Status(1)
            If ModelType(i) = "Cylinder" Then
                Call WriteInterMorison(i)
            End If
        Next
    End Sub

    Private Sub Btn_RunExe_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btn_RunExe.Click 'Main Entry for Executing the Analysis of Diffraction.
        Inter_Spreading()
        ' ReadWaveCond must run first, because the task count below and the worker's array sizes
        ' come from Wlength(0) and WAng(0).
        Call ReadWaveCond()
        'Export the Mode Solution Results
        For i = 1 To SetChk.Status(1)
            Dim sPath As String = FolderAdd + "\Model_" + CStr(i) + "\PressureDist"
            ' Deleting recursively removes the per-heading pressure files left by an earlier run.
            If My.Computer.FileSystem.DirectoryExists(sPath) Then Directory.Delete(sPath, True)

            My.Computer.FileSystem.CreateDirectory(sPath)
        Next
        ' The folders are recreated before the worker starts so that it can write into them.
        ' The total task count is models times Wlength(0). For example, 3 models with Wlength(0) =
        ' 5 show "0/15". It is shown here, on the UI thread, before the worker starts.
        ToolStripLabel1.Text = "Completed Task: " & "0" & "/" & SetChk.Status(1) * Wlength(0)
        ' Execution_Control reports its progress to this worker and checks it for cancellation.
        BackgroundWorker1.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Sizes every result array, runs WPANEL for each wave length and body, and then writes
    ''' results, the optional interaction and the project status, in that order.
    ''' </summary>
    Private Sub Execution_Control() 'Executing the Analysis of Diffraction.
        ErrorRcd = ""

        ReDim PSurge(SetChk.Status(1)), PSway(SetChk.Status(1)), PHeadAng(SetChk.Status(1)), ModelType(SetChk.Status(1))

        ' Result arrays are indexed (body, wave length, heading, mode) from 1, so each dimension
        ' is sized to its count.
        ReDim MOTAMP(SetChk.Status(1), Wlength(0), WAng(0), 6) : ReDim MOTPHA(SetChk.Status(1), Wlength(0), WAng(0), 6)
        ReDim FORAMP(SetChk.Status(1), Wlength(0), WAng(0), 6) : ReDim FORPHA(SetChk.Status(1), Wlength(0), WAng(0), 6)
        ReDim AddMass(SetChk.Status(1), Wlength(0), 6, 6) : ReDim Damping(SetChk.Status(1), Wlength(0), 6, 6)
        ReDim Drift_Fix(SetChk.Status(1), Wlength(0), WAng(0), 3) : ReDim Drift_Free(SetChk.Status(1), Wlength(0), WAng(0), 3)
        ReDim Chk_Pres(SetChk.Status(1), Wlength(0), 6, 6) : ReDim Chk_Ener(SetChk.Status(1), Wlength(0), 6, 6) : ReDim Chk_Err(SetChk.Status(1), Wlength(0), 6, 6)
        ReDim HNR_Radia(SetChk.Status(1), Wlength(0), WAng(0), 6) : ReDim HNR_WExi(SetChk.Status(1), Wlength(0), WAng(0), 6)
        ReDim H_RAO(Wlength(0), 2), H_Add(Wlength(0)), H_Damp(Wlength(0), 3), H_Force(Wlength(0), 3)

        ' MaxPanNum sizes the pressure arrays in both branches. Only the interaction branch also
        ' sizes ZExForItr and the interaction tables and reads the interaction wave data.
        Dim MaxPanNum As Integer = 0
        If SetChk.Sel_Inter = 1 Then
            ReDim ZExForItr(SetChk.Status(1), SetChk.Status(1), Wlength(0), 6, 6)
            Dim PanCount As Integer
            For i = 1 To SetChk.Status(1)
                PanCount = Model_PanNumber(i)
                If MaxPanNum < PanCount Then MaxPanNum = PanCount
            Next

            ReDim ArrUnitEner(SetChk.Status(1), SetChk.Status(1), MaxPanNum, 6)
            ReDim InterDir(SetChk.Status(1), SetChk.Status(1), MaxPanNum)
            ReDim InterPtLgt(SetChk.Status(1), SetChk.Status(1), MaxPanNum)
            ReDim InterCtLgt(SetChk.Status(1), SetChk.Status(1), MaxPanNum)
            For i = 1 To SetChk.Status(1)
                Call ReadInterWave(i)
            Next
        Else
            Dim PanCount As Integer
            For i = 1 To SetChk.Status(1)
                PanCount = Model_PanNumber(i)
                If MaxPanNum < PanCount Then MaxPanNum = PanCount
            Next
        End If

        ReDim PresDistX(SetChk.Status(1), Wlength(0), WAng(0), MaxPanNum)
        ReDim PresDistY(SetChk.Status(1), Wlength(0), WAng(0), MaxPanNum)
        ReDim PresDistZ(SetChk.Status(1), Wlength(0), WAng(0), MaxPanNum)
        ReDim PresDistN(SetChk.Status(1), Wlength(0), WAng(0), MaxPanNum)
        ' Wave length is the outer loop and body the inner loop, so each wave length is finished
        ' for every body before the next one starts.
        For i = 1 To Wlength(0)
            For j As Integer = 1 To SetChk.Status(1)
                CCMNum = j
                ReadHydroStatic(j)
                ReadOffset(j)
                ' These shared indexes are set before WPANEL runs for this wave length and body.
                RunCal = i : ModelCal = j
                ' Viscous data is read only when Status(3) is 2, and it is read again for each
                ' body on each wave length.
                If SetChk.Status(3) = 2 Then Read_ViscData((j)) 'when matched convertion is selected. There will be damping be added to cause energy loss on any point of footing of barge.
                ' ReDim clears the SAVE tables before every run, so no values carry over from the
                ' previous body or wave length.
                ReDim SAVE(10, 10), SAVE_R2(10, 10), SAVE_R3(10, 10), SAVE_R4(10, 10), SAVE_R5(10, 10), SAVE_R6(10, 10)
                Call WPANEL(Wlength(RunCal))

                ' ExeCondition(1) counts finished tasks. With 3 bodies and 5 wave lengths, i = 2
                ' and j = 1 give 4, and 4/15*100 is about 26.7, which becomes 27 when passed as an
                ' Integer.
                ExeCondition(1) = SetChk.Status(1) * (i - 1) + j
                BackgroundWorker1.ReportProgress(ExeCondition(1) / (Wlength(0) * SetChk.Status(1)) * 100)

                ' Leaving here skips WriteResult, the interaction and the status update, so
                ' Status(4) and ProjStat keep their earlier values.
                If BackgroundWorker1.CancellationPending Then
                    Exit Sub
                End If
            Next
        Next
        ' WriteResult writes pressure files into the PressureDist folders that the Run button
        ' created.
        Call WriteResult()

        ' Interaction needs at least two bodies, because every pair it computes has two different
        ' bodies.
        If SetChk.Sel_Inter = 1 And SetChk.Status(1) > 1 Then Inter_MorisonWave()

        ' Status(4) becomes 1 only after an uncancelled run has written its results, and it is
        ' saved to ProjStat next.
        SetChk.Status(4) = 1
        Call OutPutProjStatus()
    End Sub

    ''' <summary>
    ''' Writes General\ProjStat as four lines, each a title from SetChk.Title followed by its status
    ''' value, and then a line with the interaction selection.
    ''' </summary>
    Private Sub OutPutProjStatus()
        Dim sPath As String = FolderAdd + "\General\ProjStat"

        If My.Computer.FileSystem.FileExists(sPath) Then My.Computer.FileSystem.DeleteFile(sPath)

        Dim sBuilder As New StringBuilder()
        Using Output As New StreamWriter(sPath)
            sBuilder.AppendLine(SetChk.Title(1) + " " & SetChk.Status(1))
            sBuilder.AppendLine(SetChk.Title(2) + " " & SetChk.Status(2))
            sBuilder.AppendLine(SetChk.Title(3) + " " & SetChk.Status(3))
            sBuilder.AppendLine(SetChk.Title(4) + " " & SetChk.Status(4))

            sBuilder.AppendLine("Interaction " & SetChk.Sel_Inter)

            Output.Write(CrLfText(sBuilder.ToString()))
        End Using

        sBuilder.Clear()
    End Sub

    ''' <summary>
    ''' Writes each body's result files in the layout their readers parse: line 0 a header, then
    ''' for each block a heading line, a title line, its rows and a blank line; token 0 of a row
    ''' is its label. The pressure per panel goes into Model_n\PressureDist, a file for each wave
    ''' length and heading.
    ''' </summary>
    Private Sub WriteResult()
        ' Rows of AddDamp and EnergyChk, in the order their readers take them.
        Dim Pairs(,) As Integer = {{1, 1}, {1, 5}, {5, 1}, {5, 5}, {2, 2}, {2, 4}, {4, 2}, {4, 4}, {3, 3}, {6, 6}}
        ' One builder serves every file. WriteResultFile empties it after each write, so each file
        ' starts from a blank builder.
        Dim SB As New StringBuilder()
        For Bn As Integer = 1 To SetChk.Status(1)
            'Motion and exciting force, amplitude and phase (deg), a block for each heading
            For Each FileName As String In {"MotionResult", "ForceResult"}
                ' This loop writes MotionResult from MOTAMP/MOTPHA and ForceResult from
                ' FORAMP/FORPHA in the same layout.
                SB.AppendLine("WaveLgtNo: " & Wlength(0) & " WaveAngletNo: " & WAng(0))
                For Iwa As Integer = 1 To WAng(0)
                    SB.AppendLine("Angle: " & WAng(Iwa))
                    SB.AppendLine("WaveLength Surge(Amp) Surge(Phase) Sway(Amp) Sway(Phase) Heave(Amp) Heave(Phase) Roll(Amp) Roll(Phase) Pitch(Amp) Pitch(Phase) Yaw(Amp) Yaw(Phase)")
                    For IL As Integer = 1 To Wlength(0)
                        SB.Append(Wlength(IL))
                        For M As Integer = 1 To 6
                            If FileName = "MotionResult" Then
                                ' Each row is the wave length followed by an amplitude and phase
                                ' for each of the 6 modes, which makes the 13 columns named in the
                                ' title line.
                                SB.Append(" " & MOTAMP(Bn, IL, Iwa, M) & " " & MOTPHA(Bn, IL, Iwa, M))
                            Else
                                SB.Append(" " & FORAMP(Bn, IL, Iwa, M) & " " & FORPHA(Bn, IL, Iwa, M))
                            End If
                        Next
                        SB.AppendLine()
                    Next
                    SB.AppendLine()
                Next
                WriteResultFile(Bn, FileName, SB)
            Next

            'Drift force on the fixed and on the free body, a block for each heading
            SB.AppendLine("WaveLgtNo: " & Wlength(0) & " WaveAngletNo: " & WAng(0))
            For Iwa As Integer = 1 To WAng(0)
                SB.AppendLine("Angle: " & WAng(Iwa))
                SB.AppendLine("WaveLength Fixed(X) Fixed(Y) Fixed(MZ) Free(X) Free(Y) Free(MZ)")
                For IL As Integer = 1 To Wlength(0)
                    ' Each row holds three fixed-body values and then three free-body values,
                    ' taken from component indexes 1 to 3.
                    SB.AppendLine(Wlength(IL) & " " & Drift_Fix(Bn, IL, Iwa, 1) & " " & Drift_Fix(Bn, IL, Iwa, 2) & " " & Drift_Fix(Bn, IL, Iwa, 3) & " " & Drift_Free(Bn, IL, Iwa, 1) & " " & Drift_Free(Bn, IL, Iwa, 2) & " " & Drift_Free(Bn, IL, Iwa, 3))
                Next
                SB.AppendLine()
            Next
            WriteResultFile(Bn, "DriftForce", SB)

            'Added mass and damping, and the energy check, a block of ten pairs for each wave length
            For Each FileName As String In {"AddDamp", "EnergyChk"}
                SB.AppendLine("WaveLgtNo: " & Wlength(0))
                For IL As Integer = 1 To Wlength(0)
                    SB.AppendLine("WaveLength: " & Wlength(IL))
                    If FileName = "AddDamp" Then SB.AppendLine("Added_Mass Damping") Else SB.AppendLine("Pressure_Damping Energy_Damping Error(%)")
                    ' Only the ten pairs listed in Pairs are written. For example, P = 1 writes
                    ' the (1,5) surge-pitch term.
                    For P As Integer = 0 To 9
                        Dim I As Integer = Pairs(P, 0), J As Integer = Pairs(P, 1)
                        If FileName = "AddDamp" Then
                            SB.AppendLine("(" & I & "," & J & ") " & AddMass(Bn, IL, I, J) & " " & Damping(Bn, IL, I, J))
                        Else
                            SB.AppendLine("(" & I & "," & J & ") " & Chk_Pres(Bn, IL, I, J) & " " & Chk_Ener(Bn, IL, I, J) & " " & Chk_Err(Bn, IL, I, J))
                        End If
                    Next
                    SB.AppendLine()
                Next
                WriteResultFile(Bn, FileName, SB)
            Next

            'Haskind-Newman relation, a block of six modes for each wave length and heading
            SB.AppendLine("WaveLgtNo: " & Wlength(0) & " WaveAngletNo: " & WAng(0))
            For IL As Integer = 1 To Wlength(0)
                For Iwa As Integer = 1 To WAng(0)
                    SB.AppendLine("WaveLength: " & Wlength(IL) & " Angle: " & WAng(Iwa))
                    SB.AppendLine("Mode Exciting_Force Haskind(Re) Haskind(Im) Pressure(Re) Pressure(Im)")
                    For M As Integer = 1 To 6
                        ' Each row gives the mode number, then the real and imaginary parts of
                        ' HNR_Radia, then those of HNR_WExi.
                        SB.AppendLine(M & " " & HNR_Radia(Bn, IL, Iwa, M).Real & " " & HNR_Radia(Bn, IL, Iwa, M).Imaginary & " " & HNR_WExi(Bn, IL, Iwa, M).Real & " " & HNR_WExi(Bn, IL, Iwa, M).Imaginary)
                    Next
                    SB.AppendLine()
                Next
            Next
            WriteResultFile(Bn, "HaskindNewman", SB)

            'Pressure on each panel from the four symmetry parts
            Dim PanNo As Integer = Model_PanNumber(Bn)
            For IL As Integer = 1 To Wlength(0)
                For Iwa As Integer = 1 To WAng(0)
                    SB.AppendLine("PanelNo: " & PanNo & " WaveLength: " & Wlength(IL) & " Angle: " & WAng(Iwa))
                    SB.AppendLine()
                    SB.AppendLine("Panel X(Re) X(Im) Y(Re) Y(Im) Z(Re) Z(Im) N(Re) N(Im)")
                    For K As Integer = 1 To PanNo
                        SB.AppendLine(K & " " & PresDistX(Bn, IL, Iwa, K).Real & " " & PresDistX(Bn, IL, Iwa, K).Imaginary & " " & PresDistY(Bn, IL, Iwa, K).Real & " " & PresDistY(Bn, IL, Iwa, K).Imaginary & " " & PresDistZ(Bn, IL, Iwa, K).Real & " " & PresDistZ(Bn, IL, Iwa, K).Imaginary & " " & PresDistN(Bn, IL, Iwa, K).Real & " " & PresDistN(Bn, IL, Iwa, K).Imaginary)
                    Next
                    ' For example, IL = 2 and Iwa = 3 write Model_n\PressureDist\2_3. This depends
                    ' on the folder made before the run.
                    WriteResultFile(Bn, "PressureDist\" & IL & "_" & Iwa, SB)
                Next
            Next
        Next
    End Sub

    ''' <summary>Writes the builder's text to Model_n\FileName, replacing any earlier file, and empties the builder.</summary>
    Private Sub WriteResultFile(ByVal Bn As Integer, ByVal FileName As String, ByVal SB As StringBuilder)
        Dim sPath As String = FolderAdd & "\Model_" & Bn & "\" & FileName
        If My.Computer.FileSystem.FileExists(sPath) Then My.Computer.FileSystem.DeleteFile(sPath)
        Using Output As New StreamWriter(sPath)
            Output.Write(CrLfText(SB.ToString()))
        End Using
        SB.Clear()
    End Sub

    Private Sub Read_ViscData(ByVal ModelNum) 'Sub for read viscous data;
        Dim FileStrReader As StreamReader
        Dim sPath As String = FolderAdd + "\Model_" & ModelNum & "\ViscousData"
        Dim InputStr As String
        Dim InputStrAll As String
        Dim InputStrArray() As String
        Dim ArrayNum As Integer
        Dim DataInput() As String

        ' The whole file is read at once and the reader is closed before any parsing.
        FileStrReader = New StreamReader(sPath)
        InputStr = FileStrReader.ReadToEnd()
        FileStrReader.Close()
        InputStrAll = InputStr
        InputStrArray = InputStrAll.Split(vbCrLf) 'Separate strings through the change of "hard return".
        ArrayNum = 0

        DataInput = InputStrArray(ArrayNum).Split() 'Import Condition
        DataInput = InputStrArray(1).Split() 'Import Condition
        Visc_Damp = TextNumber(DataInput, 0)

        Visc_Nat = TextNumber(DataInput, 1)

        Visc_Mutli = TextNumber(DataInput, 2)
    End Sub

    ''' <summary>
    ''' Fills Wlength and WAng from General\WaveData, storing each count in element 0 and the values
    ''' in elements 1 onward.
    ''' </summary>
    Private Sub ReadWaveCond() 'Read the Wave Condition from File.
        Dim FileStrReader As StreamReader 'Set the File Stream reader for reading the contents of file.
        Dim sPath As String = FolderAdd + "\General\WaveData"
        Dim InputStr As String 'Set the string variable for preliminarily grasp the contents of files.
        Dim InputStrAll As String 'Set the string variable as the form of input of all content.
        Dim InputStrArray() As String 'Declare the array variable.
        Dim ArrayNum As Integer 'Set the variable of courter as the index of array.
        Dim DataInput() As String  'Declare the array for containing the independent unit of presented term via array.
        Dim LengZ As Integer
        Dim LengX As Integer

        FileStrReader = New StreamReader(sPath)
        InputStr = FileStrReader.ReadToEnd()
        FileStrReader.Close()
        InputStrAll = InputStr
        InputStrArray = InputStrAll.Split(vbCrLf) 'Separate strings through the change of "hard return".
        ArrayNum = 0

        DataInput = InputStrArray(ArrayNum).Split() 'Import Condition
        DataInput = InputStrArray(0).Split() 'Import Condition
        LengZ = CInt(TextNumber(DataInput, 1)) : LengX = CInt(TextNumber(DataInput, 3))

        DataInput = InputStrArray(LengZ).Split() 'Import Condition
        Dim LengWZ As Integer = CInt(TextNumber(DataInput, 1))
        DataInput = InputStrArray(LengX).Split() 'Import Condition
        Dim LengWX As Integer = CInt(TextNumber(DataInput, 1))

        ' Each array gets one element more than its count, because element 0 keeps the count.
        ReDim Wlength(LengWZ)
        ReDim WAng(LengWX)

        Wlength(0) = LengWZ
        WAng(0) = LengWX

        ArrayNum = 0
        For i = LengZ + 1 To LengZ + LengWZ
            DataInput = InputStrArray(i).Split()
            Dim CheckOrder As Integer = 0
            For j = 0 To DataInput.Length - 1
                ' A token counts only if its first character is a letter, a digit or punctuation,
                ' which covers a leading minus sign or point. The second such token on a row is
                ' taken as the value, so a row of the form "label value" yields its value.
                If Char.IsLetterOrDigit(CChar(DataInput(j))) Or Char.IsPunctuation(CChar(DataInput(j))) = True Then
                    If CheckOrder = 1 Then
                        ArrayNum = ArrayNum + 1
                        ' The string token is converted to the element type of Wlength when it is
                        ' stored.
                        Wlength(ArrayNum) = DataInput(j)
                        Exit For
                    End If
                    CheckOrder = CheckOrder + 1
                End If
            Next
        Next

        ' Headings are parsed the same way, starting on the line after LengX.
        ArrayNum = 0
        For i = LengX + 1 To LengX + LengWX
            DataInput = InputStrArray(i).Split()
            Dim CheckOrder As Integer = 0
            For j = 0 To DataInput.Length - 1
                If Char.IsLetterOrDigit(CChar(DataInput(j))) Or Char.IsPunctuation(CChar(DataInput(j))) = True Then
                    If CheckOrder = 1 Then
                        ArrayNum = ArrayNum + 1
                        WAng(ArrayNum) = DataInput(j)
                        Exit For
                    End If
                    CheckOrder = CheckOrder + 1
                End If
            Next
        Next
    End Sub
#End Region

End Class
