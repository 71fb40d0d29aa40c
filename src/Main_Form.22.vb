' Loads per-model mesh and hydrostatic text files from FolderAdd\Model_N and runs the background
' computation with its progress, cancel and completion handling. ReadOffset fills the global node,
' panel-connectivity and per-panel arrays for one model. ReadHydroStatic fills the global
' hydrostatic scalars and that model's entries in PSurge, PSway, PHeadAng and ModelType, so those
' arrays must be sized first. Btn_SystemChk reads every model twice, once to count nodes and
' panels and once to fill MeshChk with each model plus a copy mirrored in y, before showing the
' check forms.
Imports System.ComponentModel
Imports Microsoft.Win32

Partial Public Class Main_Form
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Reads one model's MeshInfor file into the shared arrays. Each data section's header line
    ''' holds a count at token 1, and its rows start two lines below that header. The first kept
    ''' token of a row is the 1-based slot it fills.
    ''' </summary>
    Sub ReadOffset(ByVal ModelNum)

        Dim Mystr As String
        Dim XPAdd As String = FolderAdd & "\Model_" & ModelNum & "\MeshInfor"
        Dim MyWriter As New IO.StreamReader(XPAdd)
        Mystr = MyWriter.ReadToEnd()
        MyWriter.Close()
        Dim Temp() As String = Mystr.Split(vbNewLine)
        Dim TempBit() As String
        Dim i As Integer = 0
        Dim Counter As Integer
        Dim TempN, TempJ As Integer

        TempBit = Temp(i).Split()
        TempBit = Temp(0).Split()
        ' The first line holds the line indices of the five section headers at token positions 1,
        ' 3, 5, 7 and 9, and each is used directly as an index into Temp.
        Dim HeaderNo As Integer = TextNumber(TempBit, 1)
        Dim OffsetNo As Integer = TextNumber(TempBit, 3)
        Dim PanelNo As Integer = TextNumber(TempBit, 5)
        Dim NorvecNo As Integer = TextNumber(TempBit, 7)
        Dim MeshInNo As Integer = TextNumber(TempBit, 9)

        'Array for Offset
        'Offset X
        TempBit = Temp(HeaderNo).Split()
        ' TempN is the node count from the HeaderNo section and TempJ the panel count from the
        ' OffsetNo section.
        TempN = TextNumber(TempBit, 1)
        TempBit = Temp(OffsetNo).Split()
        TempJ = TextNumber(TempBit, 1)
        Dim TP As Integer = TempJ
        ' Sizing to the count gives slots 0..count, and slot 0 of XQ and XP keeps the count
        ' itself, so rows must number from 1.
        ReDim XP(TempJ), YP(TempJ), ZP(TempJ), XQ(TempN), YQ(TempN), ZQ(TempN), DS(TempJ)
        ReDim VNDS(6, TempJ), L(TempJ, 4)
        XQ(0) = TempN
        XP(0) = TempJ
        MXP = TempJ
        MXQ = TempN

        Counter = 0

        ' Node rows hold index, x, y and z. TempN is reused here as the row index, so after this
        ' loop it no longer holds the node count.
        For i = HeaderNo + 2 To HeaderNo + 1 + TempN
            TempBit = Temp(i).Split()
            Counter = 0
            For j = 0 To TempBit.Length - 1
                ' Only tokens whose first character is a letter, digit or punctuation are counted,
                ' so empty pieces left by repeated whitespace are skipped, while '-' and '.' still
                ' let negative and decimal numbers through.
                If Char.IsLetterOrDigit(TempBit(j)) Or Char.IsPunctuation(TempBit(j)) Then
                    If Counter = 0 Then
                        TempN = TempBit(j)
                    End If
                    If Counter = 1 Then
                        XQ(TempN) = TempBit(j)
                    End If
                    If Counter = 2 Then
                        YQ(TempN) = TempBit(j)
                    End If
                    If Counter = 3 Then
                        ZQ(TempN) = TempBit(j)
                        Exit For
                    End If
                    Counter += 1
                End If
            Next
        Next

        'LNodes
        For i = OffsetNo + 2 To OffsetNo + 1 + TP
            ' Connectivity rows hold a panel index and four node numbers. This and the later
            ' sections loop TP times, the panel count saved before TempN was overwritten.
            TempBit = Temp(i).Split()
            Counter = 0
            For j = 0 To TempBit.Length - 1
                If Char.IsLetterOrDigit(TempBit(j)) Or Char.IsPunctuation(TempBit(j)) Then
                    If Counter = 0 Then
                        TempN = TempBit(j)
                    End If
                    If Counter = 1 Then
                        L(TempN, 1) = CInt(TempBit(j))
                    End If
                    If Counter = 2 Then
                        L(TempN, 2) = CInt(TempBit(j))
                    End If
                    If Counter = 3 Then
                        L(TempN, 3) = CInt(TempBit(j))
                    End If
                    If Counter = 4 Then
                        L(TempN, 4) = CInt(TempBit(j))
                        Exit For
                    End If
                    Counter += 1
                End If
            Next
        Next

        'PANEL COORD
        For i = PanelNo + 2 To PanelNo + 1 + TP
            ' One x, y, z triple per panel, stored by panel index in XP, YP and ZP, whose slot 0
            ' still holds the panel count.
            TempBit = Temp(i).Split()
            Counter = 0
            For j = 0 To TempBit.Length - 1
                If Char.IsLetterOrDigit(TempBit(j)) Or Char.IsPunctuation(TempBit(j)) Then
                    If Counter = 0 Then
                        TempN = TempBit(j)
                    End If
                    If Counter = 1 Then
                        XP(TempN) = TempBit(j)
                    End If
                    If Counter = 2 Then
                        YP(TempN) = TempBit(j)
                    End If
                    If Counter = 3 Then
                        ZP(TempN) = TempBit(j)
                        Exit For
                    End If
                    Counter += 1
                End If
            Next
        Next
        'PANEL AREA
        For i = NorvecNo + 2 To NorvecNo + 1 + TP
            ' One value per panel, after its index, goes into DS.
            TempBit = Temp(i).Split()
            Counter = 0
            For j = 0 To TempBit.Length - 1
                If Char.IsLetterOrDigit(TempBit(j)) Or Char.IsPunctuation(TempBit(j)) Then
                    If Counter = 0 Then
                        TempN = TempBit(j)
                    End If
                    If Counter = 1 Then
                        DS(TempN) = TempBit(j)
                        Exit For
                    End If
                    Counter += 1
                End If
            Next
        Next
        'Panel Side Vector
        For i = MeshInNo + 2 To MeshInNo + 1 + TP
            ' Six values per panel go into VNDS(1..6, panel), and row 0 of VNDS is left unset.
            TempBit = Temp(i).Split()
            Counter = 0
            For j = 0 To TempBit.Length - 1
                If Char.IsLetterOrDigit(TempBit(j)) Or Char.IsPunctuation(TempBit(j)) Then
                    If Counter = 0 Then
                        TempN = TempBit(j)
                    End If
                    If Counter = 1 Then
                        VNDS(1, TempN) = TempBit(j)
                    End If
                    If Counter = 2 Then
                        VNDS(2, TempN) = TempBit(j)
                    End If
                    If Counter = 3 Then
                        VNDS(3, TempN) = TempBit(j)
                    End If
                    If Counter = 4 Then
                        VNDS(4, TempN) = TempBit(j)
                    End If
                    If Counter = 5 Then
                        VNDS(5, TempN) = TempBit(j)
                    End If
                    If Counter = 6 Then
                        VNDS(6, TempN) = TempBit(j)
                        Exit For
                    End If
                    Counter += 1
                End If
            Next
        Next

    End Sub

    Sub ReadHydroStatic(ByVal ModelNum)

        Dim Mystr As String
        Dim LAdd As String
        LAdd = FolderAdd & "\Model_" & ModelNum & "\Hydrostatic"
        Dim MyWriter As New IO.StreamReader(LAdd)
        Mystr = MyWriter.ReadToEnd()
        MyWriter.Close()

        Dim Temp() As String = Mystr.Split(vbNewLine)
        Dim TempBit() As String

        Dim i As Integer = 0
        Dim y As Integer
        Dim Counter As Integer = 0

        'LENGTH
        TempBit = Temp(i).Split()
        TempBit = Temp(0).Split()
        MLength = TextNumber(TempBit, 1)
        'BREADTH
        TempBit = Temp(1).Split()
        MBrdth = TextNumber(TempBit, 1)
        'Cb
        TempBit = Temp(2).Split()
        CB = TextNumber(TempBit, 1)
        'Cw
        TempBit = Temp(3).Split()
        CW = TextNumber(TempBit, 1)
        'K XX
        TempBit = Temp(4).Split()
        KXX = TextNumber(TempBit, 1)
        'KYY
        TempBit = Temp(5).Split()
        KYY = TextNumber(TempBit, 1)
        'KZZ
        TempBit = Temp(6).Split()
        KZZ = TextNumber(TempBit, 1)
        'OG
        TempBit = Temp(7).Split()
        OG = TextNumber(TempBit, 1)
        'GML
        TempBit = Temp(8).Split()
        GML = TextNumber(TempBit, 1)
        'GMB
        TempBit = Temp(9).Split()
        GMB = TextNumber(TempBit, 1)
        'VOL
        TempBit = Temp(10).Split()
        VOL = TextNumber(TempBit, 1)
        'WAREA
        TempBit = Temp(11).Split()
        WAREA = TextNumber(TempBit, 1)
        'RNON
        TempBit = Temp(12).Split()
        RNON = TextNumber(TempBit, 1)
        'DNON
        TempBit = Temp(13).Split()
        DNON = TextNumber(TempBit, 1)
        'AWLVOL
        TempBit = Temp(14).Split()
        AWLVOL = TextNumber(TempBit, 1)
        'SURGE SHIFT TO CG
        TempBit = Temp(15).Split()
        ' PSurge, PSway, PHeadAng and ModelType must already reach index ModelNum, and
        ' Btn_SystemChk ReDims them before its first call.
        PSurge(ModelNum) = TextNumber(TempBit, 1)
        'SWAY SHIFT TO CG
        TempBit = Temp(16).Split()
        PSway(ModelNum) = TextNumber(TempBit, 1)
        'HEADING ANGLE TO BRDTH CENTER
        TempBit = Temp(17).Split()
        PHeadAng(ModelNum) = TextNumber(TempBit, 1)

        TempBit = Temp(18).Split()
        Counter = 0
        For y = 0 To TempBit.Length - 1
            If Char.IsLetterOrDigit(TempBit(y)) Or Char.IsPunctuation(TempBit(y)) Then
                If Counter = 0 Then
                    ModelType(ModelNum) = TempBit(y)
                    Exit For
                Else
                    Counter += 1
                End If
            End If
        Next

    End Sub

    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        ' Runs on the worker thread. An exception thrown by Execution_Control is not raised here
        ' but reaches RunWorkerCompleted in e.Error.
        Execution_Control()

    End Sub

    Private Sub BackgroundWorker1_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged
        ' Shows tasks done against a total of model count times Wlength(0), for example 3 models
        ' and Wlength(0) = 20 give "Completed Task: 7/60".
        ToolStripLabel1.Text = "Completed Task: " & ExeCondition(1) & "/" & SetChk.Status(1) * Wlength(0)

        ' The percentage passed to ReportProgress must lie within the bar's Minimum and Maximum,
        ' or setting Value throws.
        ToolStripProgressBar1.Value = e.ProgressPercentage
    End Sub

    ''' <summary>
    ''' Runs after a normal end, an error or a cancel alike. Results are exported after a normal
    ''' end or Stop, but not after an error.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object,
                                                               ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        ' On failure only the status is reset, and no interaction calculation or export runs.
        If e.Error IsNot Nothing Then
            MsgBox("Work Failed: " & e.Error.Message)
            ToolStripLabel1.Text = ""
            ToolStripProgressBar1.Value = 0
            Exit Sub
        End If

        ' And evaluates both sides, and the interaction step needs at least two models as well as
        ' Sel_Inter = 1.
        If SetChk.Sel_Inter = 1 And SetChk.Status(1) > 1 Then
            Interaction_Forc_Cal()
        End If

        Export_Executed_Result()

        ' With hibernation selected, no message box is shown, so the run can finish unattended.
        If Control_Hibernate.Checked = True Then
            ToolStripLabel1.Text = ""
            ToolStripProgressBar1.Value = 0
            Threading.Thread.Sleep(1000)
            ' Close only starts closing the form, so the hibernate call below still runs within
            ' this handler, forcing the suspend and disabling wake events.
            Me.Close()
            Application.SetSuspendState(PowerState.Hibernate, True, True)
        Else
            MsgBox("Work Completed or Cancelled")
            ToolStripLabel1.Text = ""
            ToolStripProgressBar1.Value = 0
        End If

    End Sub
    Private Sub Btn_StopExe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_StopExe.Click
        ' CancelAsync only sets CancellationPending, so the work stops only where the running code
        ' checks that flag. It then ends through RunWorkerCompleted, which still exports.
        BackgroundWorker1.CancelAsync()
    End Sub

    Private Sub Btn_SystemChk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_SystemChk.Click

        ' Status(1) is the model count, and with none there is nothing to read.
        If SetChk.Status(1) = 0 Then
            Exit Sub
        End If

        Dim i, j As Integer
        Dim LocationX As Integer
        Dim Mystr, HAdd As String
        Dim MyWriter As IO.StreamReader
        Dim PNo, TNo As Integer
        Dim TempBit() As String
        Dim YN() As String

        i = 0
        j = 0
        ' Sized to Status(1) so that models 1..Status(1) have slots before ReadHydroStatic writes
        ' into them.
        ReDim PSurge(SetChk.Status(1)), PSway(SetChk.Status(1)), PHeadAng(SetChk.Status(1)), ModelType(SetChk.Status(1))

        ' First pass: sums node counts into i and panel counts into j across all models, so the
        ' MeshChk arrays can be sized once.
        For Y As Integer = 1 To SetChk.Status(1)
            HAdd = FolderAdd & "\Model_" & Y & "\MeshInfor"
            MyWriter = New IO.StreamReader(HAdd)
            Mystr = MyWriter.ReadToEnd()
            MyWriter.Close()

            YN = Mystr.Split(vbNewLine)
            Dim n As Integer = 0
            TempBit = YN(n).Split()
            TempBit = YN(0).Split()
            Dim HNo As Integer = TextNumber(TempBit, 1)
            Dim ONo As Integer = TextNumber(TempBit, 3)
            Dim MINo As Integer = TextNumber(TempBit, 9)

            TempBit = YN(HNo).Split()
            PNo = TextNumber(TempBit, 1)

            TempBit = YN(ONo).Split()
            TNo = TextNumber(TempBit, 1)

            i = i + PNo
            j = j + TNo

            ' Called here only so that MLength is this model's length for the maximum below.
            Call ReadHydroStatic(Y)

            ' MeshChk.Length ends as the largest model length.
            If MeshChk.Length < MLength Then
                MeshChk.Length = MLength
            End If

        Next

        ' Sizes are doubled because each model is stored twice, once as read and once mirrored in
        ' y.
        ReDim MeshChk.X(1, i * 2), MeshChk.Y(1, i * 2), MeshChk.Z(1, i * 2), MeshChk.Panel(1, j * 2, 4), MeshChk.NorVec(1, j * 2, 3)
        MeshChk.TotModel = 1


        MeshChk.Depth = 100
        ' Slot 0 of X and Panel holds the total node and panel counts for both layers 0 and 1.
        MeshChk.X(1, 0) = i * 2
        MeshChk.X(0, 0) = i * 2
        MeshChk.Panel(0, 0, 0) = j * 2
        MeshChk.Panel(1, 0, 0) = j * 2

        ' Second pass: i and j become running node and panel offsets, so the models sit one after
        ' another in the shared arrays.
        i = 0
        j = 0
        For Y As Integer = 1 To SetChk.Status(1)

            ' Read again because the shared scalars now hold the last model's values, and each
            ' model needs its own MLength, PSurge and PSway.
            Call ReadHydroStatic(Y)

            Mystr = FolderAdd & "\Model_" & Y & "\MeshInfor"
            MyWriter = New IO.StreamReader(Mystr)
            Mystr = MyWriter.ReadToEnd()
            MyWriter.Close()

            YN = Mystr.Split(vbNewLine)
            Dim n As Integer = 0
            Dim PSPNo As Integer
            Dim LoNo As Integer

            TempBit = YN(n).Split()
            TempBit = YN(0).Split()
            Dim HNo As Integer = TextNumber(TempBit, 1)
            Dim ONo As Integer = TextNumber(TempBit, 3)
            Dim MINo As Integer = TextNumber(TempBit, 9)

            TempBit = YN(HNo).Split()
            PSPNo = TextNumber(TempBit, 1)

            TempBit = YN(ONo).Split()
            LoNo = TextNumber(TempBit, 1)

            n = 0
            For p = HNo + 2 To HNo + 1 + PSPNo
                TempBit = YN(p).Split()
                n = 0
                For w = 0 To TempBit.Length - 1
                    If Char.IsLetterOrDigit(TempBit(w)) Or
                                    Char.IsPunctuation(TempBit(w)) Then
                        If n = 0 Then
                            LocationX = CInt(TempBit(w)) + i
                        End If
                        If n = 1 Then
                            ' Coordinates are scaled by MLength, with x shifted by PSurge and y by
                            ' PSway.
                            MeshChk.X(1, LocationX) = TempBit(w) * MLength - PSurge(Y)
                        End If
                        If n = 2 Then
                            MeshChk.Y(1, LocationX) = TempBit(w) * MLength - PSway(Y)
                        End If
                        If n = 3 Then
                            MeshChk.Z(1, LocationX) = TempBit(w) * MLength
                            Exit For
                        End If
                        n = n + 1
                    End If
                Next
            Next

            For p = ONo + 2 To ONo + 1 + LoNo
                TempBit = YN(p).Split()
                n = 0
                For w = 0 To TempBit.Length - 1
                    If Char.IsLetterOrDigit(TempBit(w)) Or
                                     Char.IsPunctuation(TempBit(w)) Then
                        If n = 0 Then
                            LocationX = CInt(TempBit(w)) + j
                        End If
                        If n = 1 Then
                            ' Panel node numbers are shifted by the same node offset i as the
                            ' nodes, so they still point at this model's nodes.
                            MeshChk.Panel(1, LocationX, 1) = CInt(TempBit(w)) + i
                        End If
                        If n = 2 Then
                            MeshChk.Panel(1, LocationX, 2) = CInt(TempBit(w)) + i
                        End If
                        If n = 3 Then
                            MeshChk.Panel(1, LocationX, 3) = CInt(TempBit(w)) + i
                        End If
                        If n = 4 Then
                            MeshChk.Panel(1, LocationX, 4) = CInt(TempBit(w)) + i
                            Exit For
                        End If
                        n = n + 1
                    End If
                Next
            Next
            ' Moves the offsets past the copy as read. For example, with 100 nodes and 80 panels,
            ' the copy occupies nodes 1..100 and panels 1..80, and the mirror uses nodes 101..200
            ' and panels 81..160.
            i = i + PSPNo
            j = j + LoNo

            For p = HNo + 2 To HNo + 1 + PSPNo
                TempBit = YN(p).Split()
                n = 0
                For w = 0 To TempBit.Length - 1
                    If Char.IsLetterOrDigit(TempBit(w)) Or
                                    Char.IsPunctuation(TempBit(w)) Then
                        If n = 0 Then
                            LocationX = CInt(TempBit(w)) + i
                        End If
                        If n = 1 Then
                            MeshChk.X(1, LocationX) = TempBit(w) * MLength - PSurge(Y)
                        End If
                        If n = 2 Then
                            ' Mirror nodes take y scaled and negated, and PSway is then subtracted
                            ' as for the first copy.
                            MeshChk.Y(1, LocationX) = TempBit(w) * MLength * -1 - PSway(Y)
                        End If
                        If n = 3 Then
                            MeshChk.Z(1, LocationX) = TempBit(w) * MLength
                            Exit For
                        End If
                        n = n + 1
                    End If
                Next
            Next

            For p = ONo + 2 To ONo + 1 + LoNo
                TempBit = YN(p).Split()
                n = 0
                For w = 0 To TempBit.Length - 1
                    If Char.IsLetterOrDigit(TempBit(w)) Or
                                    Char.IsPunctuation(TempBit(w)) Then
                        If n = 0 Then
                            LocationX = CInt(TempBit(w)) + j
                        End If
                        If n = 1 Then
                            ' Mirrored panels list their four nodes in the same order as the
                            ' originals, shifted to the mirror's node slots.
                            MeshChk.Panel(1, LocationX, 1) = CInt(TempBit(w)) + i
                        End If
                        If n = 2 Then
                            MeshChk.Panel(1, LocationX, 2) = CInt(TempBit(w)) + i
                        End If
                        If n = 3 Then
                            MeshChk.Panel(1, LocationX, 3) = CInt(TempBit(w)) + i
                        End If
                        If n = 4 Then
                            MeshChk.Panel(1, LocationX, 4) = CInt(TempBit(w)) + i
                            Exit For
                        End If
                        n = n + 1
                    End If
                Next
            Next

            ' Normals from the NormalVector section, one row per panel: the copy as read takes
            ' panel numbers shifted as its panels were, and the mirror's have y negated.
            For p = MINo + 2 To MINo + 1 + LoNo
                TempBit = YN(p).Split()
                LocationX = TextNumber(TempBit, 0) + j
                For n = 1 To 3
                    MeshChk.NorVec(1, LocationX - LoNo, n) = TextNumber(TempBit, n)
                    MeshChk.NorVec(1, LocationX, n) = TextNumber(TempBit, n) * If(n = 2, -1, 1)
                Next
            Next

            ' Each model uses 2 × nodes and 2 × panels, so the next model starts right after its
            ' mirror, for example at node 201 and panel 161.
            i = i + PSPNo
            j = j + LoNo

        Next

        ' MeshChk is complete before the two check forms are shown.
        MeshChk.CallFrom = 1

        Side_Random.Show()
        Rotation_Image.Show()
    End Sub

    Private Sub Try_Interaction_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Try_Interaction.Click
        ' Runs RadWave directly on the UI thread, outside the background worker.
        RadWave()
    End Sub
    Private Sub Save_Result_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Save_Result.Click
        ' Exports on request, the same export that follows a normal end or Stop.
        Export_Executed_Result()
    End Sub

End Class
