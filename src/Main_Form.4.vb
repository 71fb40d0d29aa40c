Imports System.IO

Partial Public Class Main_Form
    Inherits System.Windows.Forms.Form

#Region "Button Control"
    ''' <summary>
    ''' Fills row 1 of the MeshChk arrays from the selected model's MeshInfor file, then opens the
    ''' two viewer forms. An empty combo selection exits before any file is touched.
    ''' </summary>
    Private Sub Btn_Mesh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_Mesh.Click
        If ComboB_Model_Sel.SelectedItem = Nothing Then Exit Sub
        ' The first six characters of the item text are dropped and the rest is parsed, so an item
        ' such as "Model_3" gives nm = 3 and the path FolderAdd\Model_3\MeshInfor.
        Dim nm As Int32 = CInt(ComboB_Model_Sel.SelectedItem.ToString.Remove(0, 6))
        Dim FullAdd, MeshInfor As String
        FullAdd = FolderAdd + "\Model_" + CStr(nm) + "\MeshInfor"
        Dim sr As New StreamReader(FullAdd)
        MeshInfor = sr.ReadToEnd()
        sr.Close()
        Dim lines() As String
        ' Only vbCr is split on, so a following vbLf starts the next line. Split() treats it as
        ' whitespace and leaves an empty leading token, which the character filter below skips.
        lines = MeshInfor.Split(vbCr)
        Dim linepos As Int32 = 0
        Dim Entries As String()

        Entries = lines(linepos).Split()

        Entries = lines(0).Split

        Dim Ln1 As Int32 = CInt(TextNumber(Entries, 1))      'Input Data
        Dim Ln2 As Int32 = CInt(TextNumber(Entries, 3))      'Initial Meshing
        Dim Ln3 As Int32 = CInt(TextNumber(Entries, 9))      'Intermediate Mesh

        Entries = lines(Ln1).Split
        Dim TotNode As Int32 = CInt(TextNumber(Entries, 1))  'Total No. Of Node = Number of thickness line inside Mesh Arrangemwnt

        Entries = lines(Ln2).Split
        Dim TotPanel As Int32 = CInt(TextNumber(Entries, 1))       'Total No. Of Panel = Number of thickness line inside Panel Arrangement

        ' The first index runs 0 to 1 and only row 1 receives coordinates. Node and panel numbers
        ' must lie between 0 and TotNode or TotPanel, or the assignments below throw.
        ReDim MeshChk.X(1, TotNode)       'x1,y1..
        ReDim MeshChk.Y(1, TotNode)
        ReDim MeshChk.Z(1, TotNode)
        ReDim MeshChk.Panel(1, TotPanel, 4)
        ReDim MeshChk.NorVec(1, TotPanel, 3)

        MeshChk.TotModel = 1
        MeshChk.Depth = 100
        MeshChk.Length = 1

        ' Index 0 stores the counts in both rows, so data rows are expected to be numbered from 1
        ' upward.
        MeshChk.X(1, 0) = TotNode
        MeshChk.X(0, 0) = TotNode

        MeshChk.Panel(0, 0, 0) = TotPanel
        MeshChk.Panel(1, 0, 0) = TotPanel

        Dim Node As Int32
        Dim Cntr As Int32 = 0
        For i As Int32 = Ln1 + 2 To Ln1 + 1 + TotNode
            Entries = lines(i).Split
            Cntr = 0
            For j As Int32 = 0 To Entries.Length - 1
                ' Converting a token to Char takes its first character, and an empty token becomes
                ' Chr(0), which fails both tests. Tokens starting with '-' or '.' pass as
                ' punctuation.
                If Char.IsLetterOrDigit(Entries(j)) Or Char.IsPunctuation(Entries(j)) Then
                    If Cntr = 0 Then
                        ' The first field is the row's own number and picks the array slot, so
                        ' rows may appear in any order. Exit For after the last field ignores any
                        ' extra columns.
                        Node = CInt(Entries(j))
                    End If
                    If Cntr = 1 Then
                        MeshChk.X(1, Node) = CDbl(Entries(j))
                    End If
                    If Cntr = 2 Then
                        MeshChk.Y(1, Node) = CDbl(Entries(j))
                    End If
                    If Cntr = 3 Then
                        MeshChk.Z(1, Node) = CDbl(Entries(j))
                        Exit For
                    End If

                    Cntr += 1
                End If
            Next
        Next

        ' Panel rows have the same layout and skipped line: a panel number followed by its four
        ' node numbers.
        For i As Int32 = Ln2 + 2 To Ln2 + 1 + TotPanel
            Entries = lines(i).Split
            Cntr = 0
            For j As Int32 = 0 To Entries.Length - 1
                If Char.IsLetterOrDigit(Entries(j)) Or Char.IsPunctuation(Entries(j)) Then
                    If Cntr = 0 Then
                        Node = CInt(Entries(j))
                    End If
                    If Cntr = 1 Then
                        MeshChk.Panel(1, Node, 1) = CInt(Entries(j))
                    End If

                    If Cntr = 2 Then
                        MeshChk.Panel(1, Node, 2) = CInt(Entries(j))
                    End If

                    If Cntr = 3 Then
                        MeshChk.Panel(1, Node, 3) = CInt(Entries(j))
                    End If

                    If Cntr = 4 Then
                        MeshChk.Panel(1, Node, 4) = CInt(Entries(j))
                        Exit For
                    End If

                    Cntr += 1
                End If
            Next
        Next

        ' Normal vectors take TotPanel rows, each holding a panel number followed by three
        ' components.
        For i As Int32 = Ln3 + 2 To Ln3 + 1 + TotPanel
            Entries = lines(i).Split
            Cntr = 0
            For j As Int32 = 0 To Entries.Length - 1
                If Char.IsLetterOrDigit(Entries(j)) Or Char.IsPunctuation(Entries(j)) Then
                    If Cntr = 0 Then
                        Node = CInt(Entries(j))
                    End If
                    If Cntr = 1 Then
                        MeshChk.NorVec(1, Node, 1) = CDbl(Entries(j))
                    End If

                    If Cntr = 2 Then
                        MeshChk.NorVec(1, Node, 2) = CDbl(Entries(j))
                    End If

                    If Cntr = 3 Then
                        MeshChk.NorVec(1, Node, 3) = CDbl(Entries(j))
                        Exit For
                    End If

                    Cntr += 1
                End If
            Next
        Next

        ' MeshChk is completely filled before either form is shown.
        MeshChk.CallFrom = 1
        Side_Random.Show()
        Rotation_Image.Show()
    End Sub

    ''' <summary>
    ''' Dispatch compares the exact item text. No selection, or any other text, does nothing.
    ''' </summary>
    Private Sub Btn_InputForm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_InputForm.Click
        If ListBox_InputControl.SelectedItem = "Model/s Construction" Then
            Model_Construction.Show()
        ElseIf ListBox_InputControl.SelectedItem = "Environment Condition" Then
            EnvironmentData.Show()
        ElseIf ListBox_InputControl.SelectedItem = "Mathematical Model" Then
            TheoriticalModel.Show()
        ElseIf ListBox_InputControl.SelectedItem = "Pre-Execute Check List" Then
            PreExeCheck()
        ElseIf ListBox_InputControl.SelectedItem = "Execution Result" Then
            Exe_Result()
        End If
    End Sub

    ''' <summary>
    ''' Results are offered only when Status(1), (2) and (4) are positive and Status(3) is non-zero.
    ''' A Status(3) of 4 therefore passes here, although StartChk rejects it.
    ''' </summary>
    Private Sub Exe_Result() Handles Btn_ViewResult.Click, ReadResult.Click
        Dim chk As Int32 = 1
        If SetChk.Status(1) <= 0 Then chk = 0                               'Check whether model has been construct
        If SetChk.Status(2) <= 0 Then chk = 0                               'Check whether wave data selected
        If SetChk.Status(3) = 0 Then chk = 0                                'Check whether Mathematical Model was selected
        If SetChk.Status(4) <= 0 Then chk = 0
        If chk = 1 Then                                                     'Everything Complete
            Execution_Result.Show()
        Else
            MsgBox("No result available, please execute first")
        End If
    End Sub
    ''' <summary>
    ''' Status(3) must be neither 0 nor 4, so a negative value still enables the buttons.
    ''' </summary>
    Private Sub StartChk()

        Dim chk As Int32 = 1
        If SetChk.Status(1) <= 0 Then chk = 0                               'Check whether model has been construct
        If SetChk.Status(2) <= 0 Then chk = 0                               'Check whether wave data selected
        If SetChk.Status(3) = 0 Then                                        'Check whether Mathematical Model was selected
            chk = 0
        ElseIf SetChk.Status(3) = 4 Then
            chk = 0
        End If
        ' The buttons follow the check, so a folder with incomplete input switches them off again.
        If chk = 1 Then                    'If cHK=0 Then everything not complete

            Btn_RunExe.Enabled = True
            Btn_StopExe.Enabled = True
        Else
            Btn_RunExe.Enabled = False
            Btn_StopExe.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Builds a readable summary of the four status checks. The run buttons are enabled only if the
    ''' input is complete and the user answers Yes; answering No leaves them unchanged.
    ''' </summary>
    Private Sub PreExeCheck()

        Dim chk As Int32 = 1
        Dim txt, MsgForm As String
        Dim Ask As Int32
        If SetChk.Status(1) <= 0 Then                               'Check whether model has been construct
            chk = 0
            txt = "No model constructed"
        Else
            txt = CStr(SetChk.Status(1)) + " model constructed"
        End If

        If SetChk.Status(2) <= 0 Then                               'Check whether wave data selected
            chk = 0
            txt = txt + vbNewLine + "Wave Data is no given by user"
        Else
            txt = txt + vbNewLine + "Wave Data is given by used"
        End If

        ' A Status(3) value outside 0 to 4 adds no line and does not clear chk.
        If SetChk.Status(3) = 0 Then                                'Check whether Mathematical Model was selected
            chk = 0
            txt = txt + vbNewLine + "Mathematical Model is no success selected"
        ElseIf SetChk.Status(3) = 1 Then
            txt = txt + vbNewLine + "Mathematical Model: Diffraction Potential Theory Without Damping Correction"
        ElseIf SetChk.Status(3) = 2 Then
            txt = txt + vbNewLine + "Diffraction Potential Theory With Viscous Damping Correction"
        ElseIf SetChk.Status(3) = 3 Then
            txt = txt + vbNewLine + "Mathematical Model: Diffraction Potential Theory With Morison Drag Correction"
        ElseIf SetChk.Status(3) = 4 Then
            txt = txt + vbNewLine + "Mathematical Model is no success selected (Viscous Damping Data for some model is missing)"
            chk = 0
        End If
        If chk = 1 Then                   'Everything Complete
            MsgForm = txt + vbNewLine + "Are you sure you want to process to execution process?"
            Ask = MsgBox(MsgForm, vbQuestion + vbYesNo, "Input Data Status Check")
            If Ask = vbYes Then
                Btn_RunExe.Enabled = True
                Btn_StopExe.Enabled = True
            End If
        Else                       'If cHK=0 Then everything not complete
            ' A heading is placed before the summary, so the user sees why execution is blocked.
            txt = "Some of your input data no completed, please provided sufficient data before start execution" + vbCrLf + vbCrLf + "Your input data status as follow" + vbNewLine + txt
            MsgBox(txt)
        End If
    End Sub

    ''' <summary>
    ''' If the dialog is cancelled, the current ProjectFolder text is reloaded anyway. FolderControl
    ''' must run first so the later calls see the new folder's status.
    ''' </summary>
    Private Sub Btn_SelWave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_SelProjFolder.Click
        If FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then
            ProjectFolder.Text = FolderBrowserDialog1.SelectedPath
        End If

        FolderAdd = ProjectFolder.Text
        FolderControl()
        Previous_WaveData()
        MatheModelInfor()
        StartChk()
        PictuControl()

    End Sub


#End Region

    ''' <summary>
    ''' Sets up a two-column Details view through late binding, using the form's shared header
    ''' arrays.
    ''' </summary>
    Private Sub Header_LengthList(ByVal View0)
        Dim j As Int32
        Dim NumRow As New Int32
        NumRow = 1
        ' The ReDim resets the shared arrays to two entries, discarding whatever the previous
        ' header call left.
        ReDim Headers(NumRow) : ReDim TagName(NumRow) : ReDim TagPosition(NumRow) : ReDim TagWidth(NumRow)
        Headers(0) = "No" : TagWidth(0) = 50 : TagPosition(0) = HorizontalAlignment.Left : TagName(0) = "string"
        Headers(1) = "Wavelength" : TagWidth(1) = 200 : TagPosition(1) = HorizontalAlignment.Left : TagName(1) = "string"

        With View0
            .View = View.Details
            ' Each call appends two more columns to those already on the control.
            For j = 0 To NumRow
                .Columns.Add(Headers(j), TagWidth(j), TagPosition(j))
                .Columns(j).Tag = TagName(j)
            Next
        End With
    End Sub

    Private Sub Header_AngleList(ByVal View0)
        Dim j As Int32
        Dim NumRow As New Int32
        NumRow = 1
        ReDim Headers(NumRow) : ReDim TagName(NumRow) : ReDim TagPosition(NumRow) : ReDim TagWidth(NumRow)
        Headers(0) = "No" : TagWidth(0) = 50 : TagPosition(0) = HorizontalAlignment.Left : TagName(0) = "string"
        Headers(1) = "Wave Angle" : TagWidth(1) = 200 : TagPosition(1) = HorizontalAlignment.Left : TagName(1) = "string"

        With View0
            .View = View.Details
            For j = 0 To NumRow
                .Columns.Add(Headers(j), TagWidth(j), TagPosition(j))
                .Columns(j).Tag = TagName(j)
            Next
        End With
    End Sub

    ''' <summary>
    ''' Refills both wave lists from the General\WaveData file, but only when Status(2) is exactly
    ''' 1.
    ''' </summary>
    Sub Previous_WaveData()
        If SetChk.Status(2) <> 1 Then Exit Sub
        ReadWaveCond()

        Dim FullAdd, Wave_Data As String
        FullAdd = FolderAdd + "\General\WaveData"
        ' If the file is missing, both lists keep their current items.
        If My.Computer.FileSystem.FileExists(FullAdd) Then
            List_WaveLgt.Items.Clear()
            List_WaveDirect.Items.Clear()

            Dim sr As New StreamReader(FullAdd)
            Wave_Data = sr.ReadToEnd()
            sr.Close()
            Dim lines() As String
            lines = Wave_Data.Split(vbCr)
            Dim linepos As Int32 = 0
            Dim Entries As String()

            Entries = lines(linepos).Split()

            Entries = lines(0).Split

            Dim Ln1 As Int32 = CInt(TextNumber(Entries, 1))      'Wave Length
            Dim Ln2 As Int32 = CInt(TextNumber(Entries, 3))      'Wave Direction

            Entries = lines(Ln1).Split
            Dim WaveLgtNo As Int32 = CInt(TextNumber(Entries, 1))  'No of Wave Length

            Entries = lines(Ln2).Split
            Dim WaveDirectNo As Int32 = CInt(TextNumber(Entries, 1))  'No of Wave Direction

            Dim cntr As Int32 = 0
            For i As Int32 = Ln1 + 1 To Ln1 + WaveLgtNo
                Entries = lines(i).Split
                Dim cntr1 As Int32 = 0
                For j As Int32 = 0 To Entries.Length - 1
                    If Char.IsLetterOrDigit(Entries(j)) Or Char.IsPunctuation(Entries(j)) Then
                        If cntr1 = 1 Then
                            cntr += 1
                            ' objLI is a form-level field that is reused for every row added.
                            objLI = List_WaveLgt.Items.Add(CStr(cntr))
                            objLI.SubItems.Add(Entries(j))
                            Exit For
                        End If
                        cntr1 += 1
                    End If
                Next
            Next

            'Update Wave Direction
            cntr = 0
            ' The counter restarts at 0, so the directions are numbered from 1 independently of
            ' the lengths.
            For i As Int32 = Ln2 + 1 To Ln2 + WaveDirectNo
                Entries = lines(i).Split
                Dim cntr1 As Int32 = 0
                For j As Int32 = 0 To Entries.Length - 1
                    If Char.IsLetterOrDigit(Entries(j)) Or Char.IsPunctuation(Entries(j)) Then
                        If cntr1 = 1 Then
                            cntr += 1
                            objLI = List_WaveDirect.Items.Add(CStr(cntr))
                            objLI.SubItems.Add(Entries(j))
                            Exit For
                        End If
                        cntr1 += 1
                    End If
                Next
            Next
        End If

    End Sub
    Private Sub FolderControl()

        ' An empty path creates nothing. A folder without General gets one created. A folder
        ' without ProjStat begins as the program's start leaves it: every status zero and the lists
        ' empty, so StartChk, which follows, disables Run.
        If My.Computer.FileSystem.FileExists(FolderAdd + "\General\ProjStat") Then
            ReadProjStatus()
        Else
            ' The ReDim gives Status indices 0 to 4, all zero. The code here uses only indices 1
            ' to 4.
            ReDim SetChk.Status(4) : SetChk.Sel_Inter = 0
            List_ModelInfor.Items.Clear() : List_WaveLgt.Items.Clear() : List_WaveDirect.Items.Clear()
        End If
        Arrangement_List()
        If My.Computer.FileSystem.DirectoryExists(FolderAdd) Then
            If Not My.Computer.FileSystem.DirectoryExists(FolderAdd + "\General") Then
                My.Computer.FileSystem.CreateDirectory(FolderAdd + "\General")
            End If
        Else
            If Not FolderAdd = "" Then
                My.Computer.FileSystem.CreateDirectory(FolderAdd)
                My.Computer.FileSystem.CreateDirectory(FolderAdd + "\General")
            End If
        End If
    End Sub

    Private Sub ReadProjStatus()
        Dim FullAdd, ProjStat As String
        FullAdd = FolderAdd + "\General\ProjStat"

        Dim sr As New StreamReader(FullAdd)
        ProjStat = sr.ReadToEnd()
        sr.Close()
        Dim lines() As String
        lines = ProjStat.Split(vbCr)
        Dim linepos As Int32 = 0
        Dim Entries As String()

        Dim cntr, cntr1 As Int32
        Dim j As Int32
        cntr = 0
        Entries = lines(linepos).Split()    'Split each line
        ' Status is written without being resized, so the array must already reach index 4.
        For cntr1 = 0 To 3
            Entries = lines(cntr1).Split()    'Split each line
            For j = 0 To Entries.Length - 1
                ' Exit For fires on the first qualifying token, so cntr never advances and the
                ' first token starting with a digit or punctuation is taken. "Models 2" gives 2. A
                ' line with no such token leaves the old value.
                If Char.IsNumber(Entries(j)) Or Char.IsPunctuation(Entries(j)) Then
                    If cntr = 0 Then
                        SetChk.Status(cntr1 + 1) = CInt(Entries(j))
                        Exit For
                    End If
                    cntr += 1
                End If
            Next
            cntr = 0
        Next

        Entries = lines(4).Split()    'Split each line
        For j = 0 To Entries.Length - 1
            If Char.IsNumber(Entries(j)) Or Char.IsPunctuation(Entries(j)) Then
                If cntr = 0 Then
                    SetChk.Sel_Inter = CInt(Entries(j))
                    Exit For
                End If
                cntr += 1
            End If
        Next
        cntr = 0
    End Sub

    ''' <summary>
    ''' Describes the chosen mathematical model in the MathModelInfor label. A Status(3) outside 0
    ''' to 4 leaves the previous text in place before the interaction line is added.
    ''' </summary>
    Sub MatheModelInfor()
        If SetChk.Status(3) = 0 Then
            MathModelInfor.Text = "No Mathematical Model Selected"
        ElseIf SetChk.Status(3) = 1 Then
            MathModelInfor.Text = "Diffraction Potential Theory Without Damping Correction"
        ElseIf SetChk.Status(3) = 2 Or SetChk.Status(3) = 4 Then
            MathModelInfor.Text = "Diffraction Potential Theory With Viscous Damping Correction"
            Dim FullAdd As String
            ' The per-model check runs for models 1 to Status(1). With two models where only
            ' Model_1 has ViscousData, it adds a "Provided" line and then a "Missing" line.
            For i As Int32 = 1 To SetChk.Status(1)
                FullAdd = FolderAdd + "\Model_" + CStr(i) + "\ViscousData"
                If My.Computer.FileSystem.FileExists(FullAdd) Then
                    MathModelInfor.Text += vbNewLine + "Viscous Damping Data of Model_" + CStr(i) + " Provided"
                Else
                    MathModelInfor.Text += vbNewLine + "Viscous Damping Data of Model_" + CStr(i) + " Missing"
                End If
            Next

        ElseIf SetChk.Status(3) = 3 Then
            MathModelInfor.Text = "Diffraction Potential Theory With Morison Drag Correction"
        End If

        ' The interaction line is appended after any model description, including the per-model
        ' lines.
        If SetChk.Sel_Inter = 1 Then MathModelInfor.Text += vbNewLine + "With Hydrodynamic Interaction Calculation"
    End Sub

End Class
